using System;
using System.Drawing;
using System.Drawing.Text;
using System.Drawing.Drawing2D;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing.Design;
using System.Collections;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using Janus.Windows.TimeLine;
using Janus.Windows.TimeLine.Internal;
using Janus.Windows.TimeLine.Design;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;
using System.Reflection;

namespace Janus.Windows.TimeLine
{
	/// <summary>
	/// A TimeLine control
	/// </summary>
	public partial class TimeLine : ScrollableBase, ITimeLineOwner, IHourRangeOwner, IDropListOwner, ITimeLineFieldOwner, ISupportInitialize, IJanusXmlLayoutsSupport, Janus.Windows.Common.IJanusControl, Janus.Windows.Common.IJanusFieldOwner, Janus.Windows.Common.ITextBoxOwner
	{
		#region Public Properties

		/// <summary>
		/// Determines the default AlphaMode used in format styles with AlphaMode empty.
		/// </summary>
		[DefaultValue(AlphaMode.Opaque), 
		Description("Determines the default AlphaMode used in format styles with AlphaMode empty."),
		Category("Appearance")]
		public AlphaMode DefaultAlphaMode
		{
			get { return alphaMode; }
			set
			{
				if (!Enum.IsDefined(typeof(AlphaMode), value))
				{
					throw new InvalidEnumArgumentException();
				}
				// Empty is refused because the other Default*AlphaMode properties fall back to
				// this value when they are Empty.
				if (value == AlphaMode.Empty)
				{
					throw new InvalidOperationException(global::b.a("ᒭᓎᓏᓊᓞᓕᓝᒪᓕᓙᓑᓊᒶᓘᓍᓎᒉᓙᓛᓘᓙᓎᓛᓝᓢᒉᓌᓊᓗᒉᓗᓘᓝᒉᓋᓎᒉᓎᓖᓙᓝᓢ"));
				}
				if (alphaMode != value)
				{
					alphaMode = value;
					Invalidate();
				}
			}
		}

		/// <summary>
		/// Represents the default BackColorAlphaMode used in format styles with BackColorAlphaMode empty.
		/// </summary>
		[DefaultValue(AlphaMode.Empty), 
		Description("Represents the default BackColorAlphaMode used in format styles with BackColorAlphaMode empty."),
		Category("Appearance")]
		public AlphaMode DefaultBackColorAlphaMode
		{
			get { return backColorAlphaMode; }
			set
			{
				if (!Enum.IsDefined(typeof(AlphaMode), value))
				{
					throw new InvalidEnumArgumentException();
				}
				if (backColorAlphaMode != value)
				{
					backColorAlphaMode = value;
					Invalidate();
				}
			}
		}

		/// <summary>
		/// Represents the default ForeColorAlphaMode used in format styles with ForeColorAlphaMode empty.
		/// </summary>
		[DefaultValue(AlphaMode.Empty), 
		Description("Represents the default ForeColorAlphaMode used in format styles with ForeColorAlphaMode empty."),
		Category("Appearance")]
		public AlphaMode DefaultForeColorAlphaMode
		{
			get { return foreColorAlphaMode; }
			set
			{
				if (!Enum.IsDefined(typeof(AlphaMode), value))
				{
					throw new InvalidEnumArgumentException();
				}
				if (foreColorAlphaMode != value)
				{
					foreColorAlphaMode = value;
					Invalidate();
				}
			}
		}

		/// <summary>
		/// Determines the default alpha level used in format styles with Alpha property empty.
		/// </summary>
		[DefaultValue(255), 
		Description("Determines the default alpha level used in format styles with Alpha property empty."),
		Category("Appearance")]
		public int DefaultAlpha
		{
			get { return alphaLevel; }
			set
			{
				if (value < 0 || value > 255)
				{
					throw new ArgumentOutOfRangeException();
				}
				if (alphaLevel != value)
				{
					alphaLevel = value;
					Invalidate();
				}
			}
		}

		internal AlphaMode ResolvedBackColorAlphaMode
		{
			get
			{
				if (backColorAlphaMode == AlphaMode.Empty)
					return alphaMode;
				return backColorAlphaMode;
			}
		}
		internal AlphaMode ResolvedForeColorAlphaMode
		{
			get
			{
				if (foreColorAlphaMode == AlphaMode.Empty)
					return alphaMode;
				return foreColorAlphaMode;
			}
		}
		/// <summary>
		/// Depends only on DefaultAlphaMode: alphaLevel for UseAlpha, 0 for Transparent, otherwise 255.
		/// </summary>
		internal int ResolvedAlpha
		{
			get
			{
				if (alphaMode == AlphaMode.UseAlpha)
				{
					return alphaLevel;
				}
				else if (alphaMode == AlphaMode.Transparent)
				{
					return 0;
				}
				else
				{
					return 255;
				}
			}
		}

		/// <summary>
		/// The default percentage used in format styles with Blend empty. Valid values are from 0 to 1
		/// </summary>
		[DefaultValue(0.0f),
		Description("The default percentage used in format styles with Blend empty. Valid values are from 0 to 1"),
		Category("Appearance")]
		public float DefaultBlend
		{
			get { return blend; }
			set
			{
				// The range is checked only when the value changes; 0.0 and 1.0 are both allowed.
				if (blend != value)
				{
					if (value < 0 || value > 1.0)
					{
						throw new ArgumentOutOfRangeException(global::b.a("ᒭᓎᓏᓊᓞᓕᓝᒫᓕᓎᓗᓍ"), global::b.a("ᒽᓑᓎᒉᓟᓊᓕᓞᓎᒉᓖᓞᓜᓝᒉᓋᓎᒉᓋᓎᓝᓠᓎᓎᓗᒉᒙᒉᓊᓗᓍᒉᒚ"));
					}
					blend = value;
					Invalidate(true);
				}
			}
		}

		/// <summary>
		/// The color that blends with the BackColor of format styles with Blend greater than 0
		/// </summary>
		[Category("Appearance"),
		Description("The color that blends with the BackColor of format styles with Blend greater than 0")]
		public Color BlendColor
		{
			get { return blendColor; }
			set
			{
				if (!blendColor.Equals(value))
				{
					blendColor = value;
					Invalidate(true);
				}
			}
		}

		/// <summary>
		/// Resets <see cref="BlendColor"/>.
		/// </summary>
		public void ResetBlendColor()
		{
			BlendColor = SystemColors.Window;
		}

		/// <summary>
		/// Indicates whether <see cref="BlendColor"/> property should be serializaed.
		/// </summary>
		/// <returns><b>True</b> if <see cref="BlendColor"/> property should be serialized, otherwise <b>false</b>.</returns>
		public bool ShouldSerializeBlendColor()
		{
			return !blendColor.Equals(SystemColors.Window);
		}
		protected override void OnFontChanged(EventArgs e)
		{
			base.OnFontChanged(e);
			// Automatic row height is the font height plus 13 px, used whenever RowHeight is not
			// positive.
			defaultRowHeight = ((int)Font.GetHeight()) + 13;
			ProcessFilter();
		}

		/// <summary>
		/// Specifies the height of the rows on the timeline.
		/// </summary>
		public int RowHeight
		{
			get
			{
				// Any value of 0 or less falls back to the automatic height, but only -1 counts as
				// the default for serialization.
				if (rowHeight > 0)
				{
					return rowHeight;
				}
				else
				{
					return defaultRowHeight;
				}
			}
			set
			{
				if (rowHeight != value)
				{
					rowHeight = value;
					InvalidateLayout();
				}
			}
		}

		/// <summary>
		///  Determines whether RowHeight property should be serialized
		/// </summary>
		/// <returns>True if RowHeight property should be serialized, otherwise false.</returns>
		public bool ShouldSerializeRowHeight()
		{
			return !(rowHeight == -1);
		}

		/// <summary>
		/// Resets row height.
		/// </summary>
		public void ResetRowHeight()
		{
			RowHeight = -1;
		}

		#endregion

		/// <summary>
		/// Initialize Groups
		/// </summary>
		private void InitializeGroups()
		{
			// With no groups or no data, groupRows becomes an empty array rather than null.
			if (groups.Count == 0 || groupBuilder == null || groupBuilder.Children == null)
			{
				groupRows = new TimeLineGroupRow[0];
				return;
			}
			ArrayList arrayList = new ArrayList();
			Initialize_Groups(groupBuilder.Children, arrayList, null);
			groupRows = new TimeLineGroupRow[arrayList.Count];
			for (int i = 0; i < arrayList.Count; i++)
			{
				TimeLineGroupRow timeLineRow = (TimeLineGroupRow)arrayList[i];
				groupRows.SetValue(timeLineRow, i);
			}
		}

		/// <summary>
		/// Initialize timeline row within a group.
		/// </summary>
		/// <param name="nodes">The records holding the groups.</param>
		/// <param name="rows">The arraylist that we use to store the timeline rows.</param>
		/// <param name="parent">Parent timeline row. This is null, for the first timeline row.</param>
		private void Initialize_Groups(RowNodeCollection nodes, System.Collections.ArrayList rows, TimeLineGroupRow parent)
		{
			TimeLineGroupRow row = null;
			// Depth-first: each group is added before its subgroups, so the list follows the tree
			// order.
			foreach (RowNode item in nodes)
			{
				if (item.Type == RowType.Group)
				{
					row = new TimeLineGroupRow(item.Group, item.Item, item.Children, item, this, parent);
					rows.Add(row);
					Initialize_Groups(item.Children, rows, row);
				}
			}
		}

		/// <summary>
		/// Initialize rows
		/// </summary>
		private void InitializeTimelineRows(Graphics g, RowNodeCollection nodes, RowInfo parentRow)
		{
			// Only the innermost level lays out records; the level passed is the group's indent level, or 0 when
			// there is no group.
			if (nodes.Group == null)
			{
				//If we are in the innermost group
				if (parentRow.Node.Group != null)
				{
					Record_Collect(nodes, g, parentRow, parentRow.Node.Group.Index);
				}
				else
				{
					Record_Collect(nodes, g, parentRow, 0);
				}
			}
			else
			{
				RowInfo row;

				foreach (RowNode node in nodes)
				{
					row = new RowInfo(RowType.Group, node, parentRow);
					row.GroupIndex = nodes.Group.Index;
					row.GroupRow = FindGroupRow(node);
					if (row.GroupRow != null)
					{
						row.GroupRow.ParentInfo = row;
					}

					// The group row is added before its children's rows, so rows appear in tree
					// order.
					tierRenderer.Add(row); 

					if (node.Children != null)
					{
						this.InitializeTimelineRows(g, node.Children, row);

					}
				}
			}
		}

		#region DateTime related functions

		/// <summary>
		/// Gets or sets the minimum date that TimeLine can understand.
		/// </summary>
		[Description("The minimum allowable date."),
		Category("Dates"),
		TypeConverter(typeof(Janus.Windows.TimeLine.Design.DateTimeConverter)),
		Editor(typeof(Janus.Windows.TimeLine.Design.DateTimeEditor), typeof(UITypeEditor))]
		public DateTime MinDate
		{
			get
			{
				return minDate;
			}
			set
			{
				if (minDate != value)
				{
					if (value > maxDate)
					{
						throw new ArgumentOutOfRangeException(global::b.a("ᒽᓑᓎᒉᒶᓒᓗᒭᓊᓝᓎᒉᓖᓞᓜᓝᒉᓋᓎᒉᓕᓘᓠᓎᓛᒉᓘᓛᒉᓎᓚᓞᓊᓕᒉᓝᓑᓊᓗᒉᓝᓑᓎᒉᒶᓊᓡᒭᓊᓝᓎ"));
					}
					// The lower bound is Feb 1 of year 1, which is also the value set by
					// ResetMinDate (DateTime.MinValue plus one month).
					if (value.Date < new DateTime(1, 2, 1))
					{
						throw new ArgumentOutOfRangeException(value.ToShortDateString() + global::b.a("ᒉᓒᓜᒉᓗᓘᓝᒉᓊᒉᓟᓊᓕᓒᓍᒉᓟᓊᓕᓞᓎᒉᓏᓘᓛᒉᒐᒶᓒᓗᒭᓊᓝᓎᒐᒗᒉᒉᒐᒶᓒᓗᒭᓊᓝᓎᒐᒉᓖᓞᓜᓝᒉᓋᓎᒉᓐᓛᓎᓊᓝᓎᓛᒉᓝᓑᓊᓗᒉᓘᓛᒉᓎᓚᓞᓊᓕᒉᓝᓘᒉᒛᒘᒚᒘᒙᒙᒙᒚ"));
					}
					minDate = value;
					// FirstDate is pulled up so it never lies before the new minimum.
					if (minDate > FirstDate)
					{
						FirstDate = minDate;
					}
					ProcessFilter();
					InvalidateLayout();
				}
			}
		}

		public bool ShouldSerializeMinDate()
		{
			return !minDate.Equals(DateTime.MinValue.Date.AddMonths(1));
		}

		public void ResetMinDate()
		{
			MinDate = DateTime.MinValue.Date.AddMonths(1);
		}

		/// <summary>
		/// Gets or sets the maximum date that TimeLine can understand.
		/// </summary>
		[Description("The maximum allowable date"),
		Category("Dates")]
		public DateTime MaxDate
		{
			get
			{
				return maxDate;
			}
			set
			{
				if (maxDate != value)
				{
					if (value < minDate)
					{
						throw new ArgumentOutOfRangeException(global::b.a("ᒽᓑᓎᒉᒶᓊᓡᒭᓊᓝᓎᒉᓖᓞᓜᓝᒉᓋᓎᒉᓐᓛᓎᓊᓝᓎᓛᒉᓘᓛᒉᓎᓚᓞᓊᓕᒉᓝᓑᓊᓗᒉᓝᓑᓎᒉᒶᓒᓗᒭᓊᓝᓎ"));
					}
					// The upper bound, 9998-12-31, matches ResetMaxDate (DateTime.MaxValue.Date
					// minus one year).
					if (value.Date > new DateTime(9998, 12, 31))
					{
						throw new ArgumentOutOfRangeException(value.ToShortDateString() + global::b.a("ᒉᓒᓜᒉᓗᓘᓝᒉᓊᒉᓟᓊᓕᓒᓍᒉᓟᓊᓕᓞᓎᒉᓏᓘᓛᒉᒐᒶᓊᓡᒭᓊᓝᓎᒐᒗᒉᒉᒐᒶᓊᓡᒭᓊᓝᓎᒐᒉᓖᓞᓜᓝᒉᓋᓎᒉᓕᓘᓠᓎᓛᒉᓝᓑᓊᓗᒉᓘᓛᒉᓎᓚᓞᓊᓕᒉᓝᓘᒉᒚᒛᒘᒜᒚᒘᒢᒢᒢᒡ"));
					}
					maxDate = value;
					// When the new maximum is before firstDate, FirstDate moves back to it.
					if (maxDate < firstDate)
					{
						FirstDate = maxDate;
					}
					ProcessFilter();
					InvalidateLayout();
				}
			}
		}

		public void ResetMaxDate()
		{
			MaxDate = DateTime.MaxValue.Date.AddYears(-1);
		}

		/// <summary>
		/// Sees whether MaxDate property should be serialized
		/// </summary>
		/// <returns>True if MaxDate porperty should be serialized otherwise false.</returns>
		public bool ShouldSerializeMaxDate()
		{
			return !maxDate.Equals(DateTime.MaxValue.Date.AddYears(-1));
		}

		/// <summary>
		/// Find whether the DateTime range occurs in the displayed timeline.
		/// </summary>
		/// <param name="left">left date.</param>
		/// <param name="right">right date.</param>
		private bool DateRangeExistsInTimeline(double left, double right)
		{
			// True if left lies inside [visibleStartPixel, visibleEndPixel] or the span crosses the range. With visibleStartPixel 10 and
			// visibleEndPixel 20, a span 5..12 is true and 21..30 is false.
			if (left >= visibleStartPixel && left <= visibleEndPixel)
			{
				return true;
			}

			if (right > visibleStartPixel && left < visibleEndPixel)
			{
				return true;
			}

			return false;
		}

		#endregion

		#region TimelineItems Settings

		/// <summary>
		/// Specifies if a bar indicating the duration should be displayed on top of the items.
		/// </summary>
		[Description("Specifies if a bar indicating the duration should be displayed on top of the items."),
		Category("TimeLine Items"),
		DefaultValue(true)]
		public bool ShowItemsDurationBar
		{
			get
			{
				return showItemsDurationBar;
			}
			set
			{
				if (showItemsDurationBar != value)
				{
					showItemsDurationBar = value;
					Invalidate();
				}
			}
		}

		/// <summary>
		/// Specifies if the text of the items should be displayed.
		/// </summary>
		[Description("Specifies if the text of the items should be displayed."),
		Category("TimeLine Items"),
		DefaultValue(true)]
		public bool ShowLabel
		{
			get
			{
				return showLabel;
			}
			set
			{
				if (showLabel != value)
				{
					showLabel = value;
					ProcessFilter();
				}
			}
		}

		/// <summary>
		/// Indicates maximum number of characters displayed in an item.
		/// </summary>
		[Description("Indicates maximum number of characters displayed in an item."),
		Category("TimeLine Items"),
		DefaultValue(-1)]
		public int MaximumLabelLength
		{
			get
			{
				return maximumLabelLength;
			}
			set
			{
				if (maximumLabelLength != value)
				{
					maximumLabelLength = value;
					ProcessFilter();
				}
			}
		}

		/// <summary>
		/// Indicates whether multiselect is allowed
		/// </summary>
		[Description("Indicates whether multiselect is allowed"),
		Category("Behavior"),
		DefaultValue(true)]
		public bool MultiSelect
		{
			get
			{
				return allowMultiSelect;
			}
			set
			{
				allowMultiSelect = value;
			}
		}
		/// <summary>
		/// Indicates the minimum allowed width for the items
		/// </summary>
		[Description("Indicates the minimum allowed width for the items"),
		DefaultValue(20),
		Category("TimeLine Items")]
		public int MinItemWidth
		{
			get
			{
				return minItemWidth;
			}
			set
			{
				if (minItemWidth != value)
				{
					// Values below 2 are stored as 2.
					if (value < 2)
					{
						value = 2;
					}
					minItemWidth = value;
					ProcessFilter();
				}
			}
		}

		#endregion

		/// <summary>
		/// Combines First date (if visible) and Second date  to 
		/// produce the display string for an item in the timeline
		/// </summary>
		/// <param name="record">Item to be in question</param>
		/// <returns>Item's text</returns>
		internal string GenerateItemText(TimeLineItem record)
		{
			string stringToUse = global::b.a("");
			if (itemToolTipMember != string.Empty)
			{
				stringToUse = itemToolTipMember + global::b.a("ᒉ") ;
			}
			stringToUse += record.Text;
			if (itemToolTipFormat != string.Empty)
			{
				stringToUse = stringToUse + global::b.a("ᒉ") + itemToolTipFormat;
			}
			stringToUse = stringToUse.Replace(global::b.a("ᑶᑳ"), global::b.a("ᒉ"));
			// The limit counts the prefix and suffix too. With maximumLabelLength 10, a 25-character string keeps
			// 10 characters plus the appended marker. A negative maximumLabelLength turns truncation off.
			if (maximumLabelLength >= 0 && stringToUse.Length > maximumLabelLength)
			{
				stringToUse = stringToUse.Remove(maximumLabelLength, stringToUse.Length - maximumLabelLength) + global::b.a("ᒗᒗᒗ");
			}
			return stringToUse;
		}

		/// <summary>
		/// Lays the given records out into timeline rows.
		/// </summary>
		private void Record_Collect(RowNodeCollection nodes, Graphics graphics, RowInfo parentRow, int level)
		{
			// InitializeValueLists runs once, on the first collection after rowsInvalid is set.
			if (rowsInvalid)
			{
				InitializeValueLists();
				rowsInvalid = false;
			}
			int addedRows = 0;
			ItemLaneCollection lanes = new ItemLaneCollection();
			float pixelsPerInterval = ((float)intervalWidth);
			StringFormat stringFormat = new StringFormat();
			stringFormat.LineAlignment = StringAlignment.Center;
			stringFormat.FormatFlags |= StringFormatFlags.NoWrap;
			stringFormat.FormatFlags |= StringFormatFlags.MeasureTrailingSpaces;
			string stringToUse = global::b.a("");
			TimeLineFormatStyle currentFormatStyle = new TimeLineFormatStyle(itemFormatStyle);
			bool processGroupAsRowHeader = ShowLastGroupAsRowHeader && Groups.Count > 0 && !parentRow.Expanded;
			bool cancelPresort = ShowLastGroupAsRowHeader && groups.Count > 0;
			int numRowsBeforeUpdate = tierRenderer.Count;
			foreach (RowNode node in nodes)
			{
				TimeLineItem record = node.Record;
				record.GroupIndex = level;
				DateTime timelineItemStartTime;
				object startValue = record.StartTime;
				DateTime endTime = record.EndTime;
				// Items whose StartTime is DBNull get no row at all. A start that fails the cast
				// is placed at DateTime.MinValue.
				if (startValue != System.DBNull.Value)
				{
					timelineItemStartTime = DateTime.MinValue;
					try
					{
						timelineItemStartTime = (DateTime)startValue;
					}
					catch { }
					double leftCoordinate = DateTimeToPixelX(MinDate, timelineItemStartTime);
					if (showLabel)
					{
						stringToUse = GenerateItemText(record);
					}
					bool doesNotFitAnywhere = true;
					double rightCoordinate;
					// Each lane holds its right edge in intervals. The item goes into the first
					// lane that ends at or before its left edge. With a row header, the first lane
					// always takes it, so every item shares one lane.
					foreach (ItemLane item in lanes)
					{
						if ((processGroupAsRowHeader || item.GetEnd() <= leftCoordinate))
						{
							doesNotFitAnywhere = false;
							rightCoordinate = DateTimeToPixelX(timelineItemStartTime, endTime);
							//temporarily setting the right X
							item.SetEnd(leftCoordinate + MeasureString(graphics, stringToUse, record, stringFormat, currentFormatStyle) / pixelsPerInterval);
							record.RealDuration = rightCoordinate;
							if (rightCoordinate + leftCoordinate > item.GetEnd())
							{
								item.SetEnd(rightCoordinate + leftCoordinate);
							}
							record.LaneEnd = item.GetEnd();
							record.Position = leftCoordinate;
							record.Lane = item.GetIndex();
							break;
						}
					}
					// No lane had room, so a new lane and a new record row are added. addedRows counts
					// these rows for parentRow.
					if (doesNotFitAnywhere)
					{
						++addedRows;
						RowInfo newRow = new RowInfo(RowType.Record, level, parentRow);
						if (cancelPresort && parentRow != null)
						{
							TimeLineGroupRow groupRow = parentRow.GroupRow;
							newRow.GroupRow = groupRow;
						}
						ItemLane lane = lanes.AddLane();
						rightCoordinate = DateTimeToPixelX(timelineItemStartTime, endTime);
						lane.SetEnd(leftCoordinate + MeasureString(graphics, stringToUse, record, stringFormat, currentFormatStyle) / pixelsPerInterval);
						record.RealDuration = rightCoordinate;
						if (rightCoordinate + leftCoordinate > lane.GetEnd())
						{
							lane.SetEnd(rightCoordinate + leftCoordinate);
						}
						record.LaneEnd = lane.GetEnd();
						record.Position = leftCoordinate;
						record.Lane = lane.GetIndex();
						tierRenderer.Add(newRow);
					}
				}
			}
			if (cancelPresort)
			{
				RowInfo firstRow;
				int width, x, currentRow;
				Rectangle groupRowHeaderRectangle;
				int count;
				RowInfo row;
				firstRow = tierRenderer[numRowsBeforeUpdate];

				// Calculate the dimensions of the rectangle to draw around this
				width = RowHeaderWidth;
				currentRow = level;
				// The header is indented by groupIndent pixels for each group level.
				x = ClientRectangle.Left + this.groupIndent * currentRow;
				// Rows overlap by one shared border pixel: three rows of height 25 span 25*3 - 2 =
				// 73 px.
				int height = RowHeight * (tierRenderer.Count - numRowsBeforeUpdate) - (tierRenderer.Count - (numRowsBeforeUpdate + 1));
				groupRowHeaderRectangle = new Rectangle(x, 0, width, height);
				firstRow.GroupRowHeaderRectangle = groupRowHeaderRectangle;

				// Only the first row added here keeps the header rectangle. The rest get
				// Rectangle.Empty, so the header is drawn once across them all.
				for (count = numRowsBeforeUpdate + 1; count < tierRenderer.Count; ++count)
				{
					row = tierRenderer[count];
					row.GroupRowHeaderRectangle = Rectangle.Empty;
				}
			}
			parentRow.RowCount = addedRows;

			currentFormatStyle.ResetCache();
		}

		/// <summary>
		/// Gets the size mode of the items.
		/// </summary>
		private ItemSizeMode GetItemSizeMode()
		{
			return this.ItemSizeMode;
		}

		/// <summary>
		/// Computes the width of the item (in pixels) in the graph.
		/// </summary>
		internal float MeasureString(Graphics g, string text, TimeLineItem record, StringFormat stringFormat, TimeLineFormatStyle formatStyle)
		{
			// DurationBased ignores text and images and always returns MinItemWidth.
			if (GetItemSizeMode() == ItemSizeMode.DurationBased)
			{
				return minItemWidth;
			}
			float width = 0;

			//compute image
			width += GetImageWidth(record);
			if (width > 0)
			{
				width += 2;
			}

			TimeLineFormatStyle currentStyle = formatStyle;
			if (!record.FormatStyle.IsResourceEmpty())
			{
				currentStyle = currentStyle.Override(record.FormatStyle);
			}
			TimeLineFormatStyle matchedStyle = currentStyle;

			//Finding matching styles:											
			foreach (TimeLineFormatCondition condition in formatConditions)
			{
				if (condition.Enabled && condition.IsValid(record))
				{
					//Compute imageIndex
					if (condition.ImageIndex != -1 && width == 0)
					{
						ImageList im = ImageListToUse;

						if (condition.ImageIndex < im.Images.Count)
						{
							width = im.ImageSize.Width;
						}
					}

					// Merging conditions stack onto earlier matches. A non-merging one restarts
					// from the item's base style, which drops earlier matches.
					if (condition.AllowMerge)
					{
						matchedStyle = matchedStyle.Override(condition.FormatStyle);
					}
					else
					{
						matchedStyle = currentStyle.Override(condition.FormatStyle);
					}
				}

			}
			//Compute text width.
			width += g.MeasureString(text, matchedStyle.GetStyleFont(Font), 0, stringFormat).Width + 4;
			matchedStyle.ResetCache();
			currentStyle.ResetCache();
			return width;
		}

		/// <summary>
		/// Computes the number of intervals between the two given times.
		/// </summary>
		/// <param name="startDateTime">The DateTime from which we compute the number of intervals.</param>
		/// <param name="endDateTime">The number of intervals to this DateTime is returned.</param>
		/// <returns>The numbers of intervals between the two times.</returns>
		internal double DateTimeToPixelX(DateTime startDateTime, DateTime endDateTime)
		{
			double leftCoordinate = 0;
			switch (BottomTier.Interval)
			{
				case TimeLineInterval.Year:
					// Whole years divided by Count, plus the day-of-year difference as a fraction
					// of the end year's length. Start Jan 1, 2020 and end Jul 1, 2021 give 1 +
					// 181/365 ≈ 1.496.
					leftCoordinate = (double)(endDateTime.Year - startDateTime.Year) / (double)BottomTier.Count;
					double daysDiff = (double)endDateTime.DayOfYear - (double)startDateTime.DayOfYear;
					if (DateTime.IsLeapYear(endDateTime.Year))
					{
						leftCoordinate += (double)daysDiff / (double)366 / (double)BottomTier.Count;
					}
					else
					{
						leftCoordinate += (double)daysDiff / (double)365 / (double)BottomTier.Count;
					}
					break;
				case TimeLineInterval.Month:
					// The start day is kept before the start is moved to the 1st, so partial
					// months count from the real day. Jan 10 to Mar 25 with Count 1 gives 2 +
					// 15/31 ≈ 2.48. This case divides by bottomTier.Count, not BottomTier.Count.
					int day = startDateTime.Day;
					startDateTime = new DateTime(startDateTime.Year, startDateTime.Month, 1);
					leftCoordinate = endDateTime.Year - startDateTime.Year;
					leftCoordinate *= 12d / (double)bottomTier.Count;
					leftCoordinate += (double)(endDateTime.Month - startDateTime.Month) / (double)bottomTier.Count;
					int daysInCurrentMonth = DateTime.DaysInMonth(endDateTime.Year, endDateTime.Month);
					int daysDiff2 = endDateTime.Day - day;
					leftCoordinate += (double)daysDiff2 / (double)daysInCurrentMonth / bottomTier.Count;
					break;
				case TimeLineInterval.Week:
					TimeSpan diffs = endDateTime.Date.Subtract(startDateTime.Date);
					// secondsPerInterval is seconds per bottom interval times Count, so 86400/(secondsPerInterval/7) is 1/Count.
					// 14 days with Count 1 gives 14/7 = 2 intervals.
					leftCoordinate = diffs.TotalDays / 7 * (86400d / (secondsPerInterval / 7d));
					leftCoordinate += (endDateTime.TimeOfDay.TotalDays - startDateTime.TimeOfDay.TotalDays) / 7 * (86400d / (secondsPerInterval / 7d));
					break;
				default:
					TimeSpan days = endDateTime.Date.Subtract(startDateTime.Date);
					leftCoordinate = days.TotalDays * (86400 / (double)secondsPerInterval);
					leftCoordinate += (endDateTime.TimeOfDay.TotalDays - startDateTime.TimeOfDay.TotalDays) * (86400 / (double)secondsPerInterval);
					break;
			}
			return leftCoordinate;
		}

		/// <summary>
		/// Computes the Bottom,Middle, Top tier settings
		/// </summary>
		private void CalculateChunks(Graphics g)
		{
			if (timescaleTiers == TimescaleTiers.ThreeTiers)
			{
				// Hidden tiers get height 0, so the sum passed to base.Margin counts only visible
				// tiers.
				TopTier.Height = (int)topTier.Font.GetHeight(g) + 14;
				// topTierCharWidth is measured from the top tier with three tiers and from the middle tier with
				// two. It is not set here with one tier.
				topTierCharWidth = (int)g.MeasureString(global::b.a("ᓀ"), topTier.Font, 0).Width;
			}
			else
			{
				TopTier.Height = 0;
			}
			if (timescaleTiers != TimescaleTiers.OneTier)
			{
				MiddleTier.Height = (int)middleTier.Font.GetHeight(g) + 14;
				if (this.TimescaleTiers == TimescaleTiers.TwoTiers)
				{
					topTierCharWidth = (int)g.MeasureString(global::b.a("ᓀ"), MiddleTier.Font, 0).Width;
				}
			}
			else
			{
				MiddleTier.Height = 0;
			}

			BottomTier.Height = (int)bottomTier.Font.GetHeight(g) + 14;
			bottomTierCharWidth = (int)g.MeasureString(global::b.a("ᓀ"), BottomTier.Font, 0).Width;

			base.Margin = TopTier.Height +
				MiddleTier.Height + BottomTier.Height;

			measuresPending = false;

			if (BottomTier.NewSchedule)
			{
				if (BottomTier.Interval == TimeLineInterval.Day)
				{
					// With Day intervals the range snaps to whole days: an End of 14:30 on the 5th
					// becomes 00:00 on the 6th.
					selectedRange.Start = selectedRange.Start.Date;
					if (selectedRange.End.TimeOfDay != TimeSpan.Zero)
					{
						selectedRange.End = selectedRange.End.Date.AddDays(1);
					}
				}
				CalculateInitialTimeLineMeasures(g);
				switch (BottomTier.Interval)
				{
					case TimeLineInterval.Hour:
						secondsPerInterval = 3600;
						break;
					case TimeLineInterval.Day:
						secondsPerInterval = 86400;
						break;
					case TimeLineInterval.Week:
						secondsPerInterval = 604800;
						break;
					case TimeLineInterval.Second:
						secondsPerInterval = 1;
						break;
					case TimeLineInterval.Minute:
						secondsPerInterval = 60;
						break;
					case TimeLineInterval.Year:
					case TimeLineInterval.Month:
						FirstDate = firstDate.Date;
						secondsPerInterval = 86400;
						break;
				}

				// Multiplied after the switch, so every interval's unit, including the 86400 for
				// Year and Month, is scaled by Count.
				secondsPerInterval = secondsPerInterval * BottomTier.Count;
				rangeAnchor = selectedRange.End;

				ProcessFilter();
				InvalidateLayout();

				BottomTier.NewSchedule = false;
			}
		}

		/// <summary>
		/// Computes the positions for the Bottom,Middle, Top rectangles
		/// </summary>
		private void ComputeDateTierCoordinates()
		{
			int top = ClientRectangle.Top;
			int left = ClientRectangle.Left;
			if (timescaleTiers == TimescaleTiers.ThreeTiers)
			{
				TopTier.Bounds = new Rectangle(left, top, ClientRectangle.Width, TopTier.Height);
				top += TopTier.Height + 1;
			}
			else
			{
				TopTier.Bounds = Rectangle.Empty;
			}
			if (timescaleTiers != TimescaleTiers.OneTier)
			{
				MiddleTier.Bounds = new Rectangle(left, top, ClientRectangle.Width, MiddleTier.Height);
				// Tiers are stacked downward with one pixel between them.
				top += middleTier.Height + 1;
			}
			else
			{
				MiddleTier.Bounds = Rectangle.Empty;
			}
			
			BottomTier.Bounds = new Rectangle(left, top, ClientRectangle.Width, BottomTier.Height);
			
		}

		/// <summary>
		/// Draws the timeline
		/// </summary>
		private void DrawTimeline(Graphics graphics)
		{
			base.HScroll.Enabled = true;
			ComputeDateTierCoordinates();
			if (visibleRows != null && visibleRows.Count > 0)
			{
				// Rows per page also count the one shared pixel: height 300, header 60 and
				// RowHeight 25 give 240/24 = 10 rows.
				base.SetVerticalBar(0, visibleRows.Count - 1, (ClientRectangle.Height - base.Margin) / (RowHeight - 1), topRow.NodeIndex);
			}
			else
			{
				base.SetVerticalBar(0, 0, (ClientRectangle.Height - base.Margin) / (RowHeight - 1), 0);
			}
			// Showing or hiding the scrollbar changes the client area, so the layout is recomputed
			// from the start with the new state.
			if ((ClientRectangle.Height - base.Margin) / (RowHeight - 1) >= visibleRows.Count)
			{
				if (base.ShowVerticalScroll)
				{
					base.ShowVerticalScroll = false;
					// the DrawTimeline function calculates for scrolling too ! call it again
					DrawTimeline(graphics);
					return;
				}
			}
			else
			{
				if (!base.ShowVerticalScroll)
				{
					base.ShowVerticalScroll = true;
					// the DrawTimeline function calculates for scrolling too ! call it again
					DrawTimeline(graphics);
					return;
				}
			}

			visibleStartPixel = DateTimeToPixelX(minDate, firstDate);
			int numOfIntervals = ClientRectangle.Width / intervalWidth;
			columnWidth = ClientRectangle.Left;

			DateTime upperDateMiddle = this.Floor(firstDate, BottomTier.Interval, BottomTier.Count);

			switch (BottomTier.Interval)
			{
				case TimeLineInterval.Second:
					// horizontalScrollValue is -1 only until its first computation here; afterwards the stored value
					// is reused.
					if (horizontalScrollValue == -1)
					{
						horizontalScrollValue = (120 + numOfIntervals / 2) * 11;
						base.HScroll.SmallChange = 11;
						base.HScroll.LargeChange = 11;
					}
					base.SetHorizontalBar(0, 180 + numOfIntervals, ClientRectangle.Width / intervalWidth, horizontalScrollValue);
					if (upperDateMiddle != firstDate)
					{
						// Moves the first interval left by the part of it that firstDate lies past its
						// start. With Day, intervalWidth 100 and firstDate at 06:00, columnWidth drops by 25.
						columnWidth -= (float)firstDate.Subtract(upperDateMiddle).TotalSeconds / secondsPerInterval * intervalWidth;
					}
					break;
				case TimeLineInterval.Minute:
					if (horizontalScrollValue == -1)
					{
						horizontalScrollValue = (120 + numOfIntervals / 2) * 11;
						base.HScroll.SmallChange = 11;
						base.HScroll.LargeChange = 11;
					}
					base.SetHorizontalBar(0, 180 + numOfIntervals, ClientRectangle.Width / intervalWidth, horizontalScrollValue);
					if (upperDateMiddle != firstDate)
					{
						columnWidth -= (float)firstDate.Subtract(upperDateMiddle).TotalSeconds / secondsPerInterval * intervalWidth;
					}
					else
					{
						columnWidth -= (float)firstDate.TimeOfDay.Seconds / (float)secondsPerInterval * intervalWidth;
					}
					break;
				case TimeLineInterval.Hour:
					if (horizontalScrollValue == -1)
					{
						horizontalScrollValue = (77 + numOfIntervals / 2) * 11;
						base.HScroll.SmallChange = 11;
						base.HScroll.LargeChange = 11;
					}
					base.SetHorizontalBar(0, 154 + numOfIntervals, ClientRectangle.Width / intervalWidth, horizontalScrollValue);
					if (upperDateMiddle != firstDate)
					{
						columnWidth -= (float)firstDate.Subtract(upperDateMiddle).TotalSeconds / secondsPerInterval * intervalWidth;
					}
					else
					{
						columnWidth -= (float)(firstDate.TimeOfDay.Minutes * 60 + firstDate.TimeOfDay.Seconds) / (float)secondsPerInterval * intervalWidth;
					}
					break;
				case TimeLineInterval.Month:
					if (horizontalScrollValue == -1)
					{
						horizontalScrollValue = 12 + numOfIntervals / 2;
						base.HScroll.SmallChange = 11;
						base.HScroll.LargeChange = 11;
					}
					base.SetHorizontalBar(0, 24 + numOfIntervals, ClientRectangle.Width / intervalWidth, horizontalScrollValue);

					int numDaysInMonth = DateTime.DaysInMonth(FirstDate.Year, FirstDate.Month);
					if (upperDateMiddle.Month != firstDate.Month || upperDateMiddle.Year != firstDate.Year)
					{
						columnWidth -= (((float)((firstDate.Year - upperDateMiddle.Year) * 12)) * intervalWidth) / bottomTier.Count;
						columnWidth -= ((float)(firstDate.Month - upperDateMiddle.Month) * intervalWidth) / bottomTier.Count;
					}
					columnWidth -= (firstDate.Day - 1) * ((float)intervalWidth / numDaysInMonth) / BottomTier.Count;
					break;
				case TimeLineInterval.Week:
					if (horizontalScrollValue == -1)
					{
						horizontalScrollValue = (23 + numOfIntervals / 2) * 11;
						base.HScroll.SmallChange = 11;
						base.HScroll.LargeChange = 11;
					}
					base.SetHorizontalBar(0, 46 + numOfIntervals, ClientRectangle.Width / intervalWidth, horizontalScrollValue);
					columnWidth -= (float)firstDate.Subtract(upperDateMiddle).TotalSeconds / secondsPerInterval * intervalWidth;
					break;
				case TimeLineInterval.Year:

					System.Globalization.DateTimeFormatInfo.CurrentInfo.Calendar.GetDaysInMonth(firstDate.Year, firstDate.Month);
					
					if (horizontalScrollValue == -1)
					{
						horizontalScrollValue = 12 + numOfIntervals / 2;
						base.HScroll.SmallChange = 11;
						base.HScroll.LargeChange = 11;
					}
					base.SetHorizontalBar(0, 24 + numOfIntervals, ClientRectangle.Width / 300, horizontalScrollValue);
					if (upperDateMiddle.Year != firstDate.Year)
					{
						columnWidth -= (((float)(firstDate.Year - upperDateMiddle.Year) * intervalWidth)) / bottomTier.Count;
					}
					if (DateTime.IsLeapYear(FirstDate.Year))
					{
						columnWidth -= (firstDate.DayOfYear - 1) * (intervalWidth / 366f) / bottomTier.Count;
					}
					else
					{
						columnWidth -= (firstDate.DayOfYear - 1) * (intervalWidth / 365f) / bottomTier.Count;
					}
					break;
				case TimeLineInterval.Day:
					if (horizontalScrollValue == -1)
					{
						horizontalScrollValue = (41 + numOfIntervals / 2) * 11;
						base.HScroll.SmallChange = 11;
						base.HScroll.LargeChange = 11;
					}
					base.SetHorizontalBar(0, 82 + numOfIntervals, ClientRectangle.Width / intervalWidth, horizontalScrollValue);
					if (upperDateMiddle != firstDate)
					{
						columnWidth -= (float)firstDate.Subtract(upperDateMiddle).TotalSeconds / secondsPerInterval * intervalWidth;
					}
					else
					{
						columnWidth -= (float)firstDate.TimeOfDay.TotalSeconds / secondsPerInterval * intervalWidth;
					}
					break;
			}

			// Determine the last DateTime shown on the TimeLine
			if (BottomTier.Interval == TimeLineInterval.Year)
			{
				OnLastDateChanged(firstDate.AddYears((int)((float)ClientRectangle.Width / (float)intervalWidth * BottomTier.Count) + 1));
			}
			else if (BottomTier.Interval == TimeLineInterval.Month)
			{
				OnLastDateChanged(firstDate.AddMonths((int)((float)ClientRectangle.Width / (float)intervalWidth * BottomTier.Count) + 1));
			}
			else
			{
				// Ends one interval past the right edge: width 800, intervalWidth 100 and secondsPerInterval 3600 give
				// 8*3600 + 3600 = 32400 s, nine hours past firstDate.
				OnLastDateChanged(firstDate.AddSeconds((float)((float)ClientRectangle.Width / (float)intervalWidth) * secondsPerInterval + secondsPerInterval));
			}



			// The horizontal bar is disabled only when the whole MinDate..MaxDate span is already in view.
			if (FirstDate <= MinDate && lastDate >= MaxDate)
			{
				base.HScroll.Enabled = false;
			}
			else
			{
				base.HScroll.Enabled = true;
			}

			// visibleStartPixel and visibleEndPixel bound the visible range in intervals from MinDate;
			// DateRangeExistsInTimeline tests against them.
			visibleEndPixel = DateTimeToPixelX(minDate, lastDate);

			LayoutItems();

			if (InPlaceEditItem != null && itemEditor != null)
			{
				Rectangle editorBounds = Utilities.ToRectangle(editingItem.proposedLayoutRectangle);
				// The editor's left edge may not enter the row header indent for its level.
				// showLeftBorder and showRightBorder record whether the left or right edge was cut.
				int minLeft = ClientRectangle.Left + groupIndent * editingItem.GroupIndex + 1;
				if (editorBounds.X < minLeft)
				{
					int leftCut = minLeft - editorBounds.X;
					itemEditor.showLeftBorder = false;
					editorBounds.Width -= leftCut;
					editorBounds.X = minLeft;
				}
				else
				{
					itemEditor.showLeftBorder = true;
				}
				if (editorBounds.Right > ClientRectangle.Right)
				{
					int rightCut = editorBounds.Right - ClientRectangle.Right;
					itemEditor.showRightBorder = false;
					editorBounds.Width -= rightCut;
				}
				else
				{
					itemEditor.showRightBorder = true;
				}
				itemEditor.Bounds = editorBounds;
			}
			itemsLayoutPending = false;
		}

		/// <summary>
		/// Marks the timeline items for reprocessing and repaints the control.
		/// </summary>
		internal void ProcessFilter()
		{
			// Only flags the work; it is done on the next paint.
			layoutsPending = true;
			Invalidate();
		}

		/// <summary>
		/// Rebuilds the timeline rows from the records and repaints the control.
		/// </summary>
		internal void RebuildRows()
		{
			if (layoutApplied && !inInit)
			{
				//Clear timeline record list
				if (tierRenderer != null)
				{
					tierRenderer.Clear();
				}
				//Reinitialize timeline records
				if (!minMaxDatesPending && groupBuilder != null)
				{
					RowInfo jNo = new RowInfo(RowType.SourceRow, groupBuilder, (RowInfo)null);
					Graphics g = CreateGraphics();
					InitializeTimelineRows(g, groupBuilder.Children, jNo);
					FormatGroupRowList();
					g.Dispose();
					g = null;
				}
				//No need to process format conditions
				layoutsPending = false;
			}
			itemsLayoutPending = true;
			Invalidate();
		}

		/// <summary>
		/// Stops the rows from being rebuilt and recalculates the control.
		/// </summary>
		internal void StopRowGeneration()
		{
			minMaxDatesPending = true;
			InvalidateLayout();
		}

		/// <summary>
		/// Builds the row tree, its rows and lanes from the items (FillData); the layout passes
		/// start from it.
		/// </summary>
		private void UpdateMinMaxDates()
		{
			FillData();
			needToFillData = false;
		}

		/// <summary>
		/// Sets the interval width: 84 pixels scaled by IntervalSize (a percentage). The measures
		/// that need a Graphics follow on the next paint (CalculateChunks).
		/// </summary>
		private void CalculateInitialTimeLineMeasures(Graphics g)
		{
			intervalWidth = Math.Max(1, 84 * intervalSize / 100);
			measuresPending = true;
		}

		/// <summary>
		/// With clean set (no data source), the items read from the previous source and the rows
		/// built from them are dropped.
		/// </summary>
		private void CleanDataSource(bool clean)
		{
			if (!clean)
			{
				return;
			}
			if (layoutItems.Count > 0)
			{
				layoutItems.Clear();
			}
			if (items.Count > 0)
			{
				items.Clear();
			}
			groupBuilder = null;
			rowCache = null;
			rootRow = null;
			topRow = null;
			if (tierRenderer != null)
			{
				tierRenderer.Clear();
			}
			visibleRows = null;
			indexedItemRows = null;
			paintedItems = null;
			paintedSelectedItems = null;
		}

		private void SetCurrencyManager(CurrencyManager value)
		{
			this.currencyManager = value;
		}

		/// <summary>
		/// Closes an open item editor when editing is turned off.
		/// </summary>
		private void EnableEditNotAllowed()
		{
			if (!allowEdit && itemEditor != null)
			{
				StopEdit();
			}
		}

		/// <summary>
		/// Filters the items again with the filter condition just loaded, as the FilterCondition
		/// setter does.
		/// </summary>
		private void ResetTimeLineFilter()
		{
			if (currencyManager != null && !IsChangingDataSource)
			{
				InitSource();
			}
			else
			{
				Apply();
				FillData();
			}
		}

		/// <summary>
		/// The group row built for a group node; the group rows are built again first when group
		/// nodes were added since (groupsChanged).
		/// </summary>
		private TimeLineGroupRow FindGroupRow(RowNode node)
		{
			if (groupsChanged || groupRows == null)
			{
				InitializeValueLists();
				groupsChanged = false;
			}
			foreach (TimeLineGroupRow groupRow in groupRows)
			{
				if (groupRow.GetGroupDescriptorNode() == node)
				{
					return groupRow;
				}
			}
			return null;
		}

		/// <summary>
		/// True when the area is themed: the control is themed and the area is among ThemedAreas.
		/// </summary>
		internal bool ShouldApplyTheme(ThemedArea area)
		{
			return IsThemed && (ThemedAreas & area) == area;
		}

		/// <summary>
		/// Repaints so the drop target highlight drawn while dragging is gone.
		/// </summary>
		private void DropUnHighlight()
		{
			Invalidate();
		}

		/// <summary>
		/// The row the item is drawn in.
		/// </summary>
		private RowInfo GetRowOfItem(TimeLineItem item)
		{
			return GetAreaAt((int)item.proposedLayoutRectangle.X, (int)item.proposedLayoutRectangle.Y);
		}

		/// <summary>
		/// Ends a drag: no item is dragged any more.
		/// </summary>
		private void ResetDrag()
		{
			dragging = false;
			dragStarted = false;
			draggedItem = null;
			draggedItems = null;
		}

		/// <summary>
		/// The date a number of bottom-tier intervals after date (before it for a negative count).
		/// </summary>
		private DateTime AddIntervals(DateTime date, float intervals)
		{
			return date.AddSeconds(intervals * secondsPerInterval);
		}

		/// <summary>
		/// Seconds from date to the next grid line of the bottom tier; none when date lies on one.
		/// With back set, the seconds back to the grid line at or before date.
		/// </summary>
		private double OOTest(DateTime date, bool back)
		{
			DateTime floor = Floor(date, BottomTier.Interval, BottomTier.Count);
			if (back || floor == date)
			{
				return (floor - date).TotalSeconds;
			}
			return (AddIntervals(floor, 1) - date).TotalSeconds;
		}

		/// <summary>
		/// Seconds the view moves by when a drag leaves the client area: one bottom-tier interval,
		/// the one before the first date when back is set.
		/// </summary>
		private double HOffsetDiff(bool back)
		{
			if (back)
			{
				return (firstDate - AddIntervals(firstDate, -1)).TotalSeconds;
			}
			return secondsPerInterval;
		}

		/// <summary>
		/// The row tree is built again from the items on the next paint, as after items were
		/// added, changed or removed or the group mode changed.
		/// </summary>
		private void RebuildRowTree()
		{
			needToFillData = true;
			ProcessFilter();
		}

		/// <summary>
		/// Lays the rows out again, building the row tree first when there is none yet.
		/// </summary>
		internal void UpdateLayouts()
		{
			if (groupBuilder == null || needToFillData)
			{
				UpdateMinMaxDates();
			}
			RebuildRows();
		}

		/// <summary>
		/// After group rows are expanded or collapsed: lists the rows again, places the items in
		/// them and repaints.
		/// </summary>
		internal void RefreshGroupRows()
		{
			FormatGroupRowList();
			LayoutItems();
			Invalidate();
		}

		/// <summary>
		/// Places every item of the listed rows. An item sits in row FirstRow + Lane, counted from
		/// topRow down in steps of RowHeight - 1 below the tiers; horizontally it spans from its
		/// position to the end of its label or bar, in intervals from MinDate, less the part
		/// scrolled off to the left (visibleStartPixel). Selected items are painted last.
		/// </summary>
		private void LayoutItems()
		{
			paintedItems = new ArrayList();
			paintedSelectedItems = new ArrayList();
			if (visibleRows == null || visibleRows.Count == 0 || topRow == null || indexedItemRows == null)
			{
				return;
			}
			int top = ClientRectangle.Top + Margin + 1;
			foreach (TimeLineItem item in indexedItemRows)
			{
				int row = item.FirstRow + item.Lane;
				float left = ClientRectangle.Left + (float)((item.Position - visibleStartPixel) * intervalWidth);
				float width = (float)((item.LaneEnd - item.Position) * intervalWidth);
				float y = top + (row - topRow.NodeIndex) * (RowHeight - 1);
				item.proposedLayoutRectangle = new RectangleF(left, y, width, RowHeight - 1);
				item.RowItemWidth = (int)(item.RealDuration * intervalWidth);
				if (item.Selected)
				{
					paintedSelectedItems.Add(item);
				}
				else
				{
					paintedItems.Add(item);
				}
			}
		}
	}
}
