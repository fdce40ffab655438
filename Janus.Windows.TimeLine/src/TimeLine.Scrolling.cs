using System;
using System.Drawing;
using System.ComponentModel;
using System.Globalization;
using System.Windows.Forms;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;

using Janus.Windows.TimeLine.Internal;

namespace Janus.Windows.TimeLine
{
	/// <summary>
	/// Represents the control that displays items through time.
	/// </summary>
	public partial class TimeLine : ScrollableBase, ITimeLineOwner, IHourRangeOwner, IDropListOwner, ITimeLineFieldOwner, ISupportInitialize, IJanusXmlLayoutsSupport, IJanusControl, IJanusFieldOwner, ITextBoxOwner
	{
		#region Methods

		/// <summary>
		/// Updates the columns of the internal DataTable to reflect a change of a field.
		/// </summary>
		internal void UpdateFieldColumn(TimeLineField field, EditType editType)
		{
			// Columns change only when changingDataSource holds and internalDataTable exists. A Change edit needs no column
			// work.
			if (this.changingDataSource && this.internalDataTable != null)
			{
				switch (editType)
				{
					case EditType.Change:
						break;
					case EditType.Add:
						// The column name is the field's DataMember. DataColumnCollection.Add
						// throws if that name already exists, and Remove throws if it does not.
						this.internalDataTable.Columns.Add(field.DataMember, field.Type);
						return;
					case EditType.Remove:
						this.internalDataTable.Columns.Remove(field.DataMember);
						return;
					case EditType.Clear:
						this.AddInternalDataTable();
						return;
					default:
						return;
				}
			}
		}

		/// <summary>
		/// Prevent the TimeLine from validating the TimeScaleTiers.
		/// </summary>
		public void SuspendTimescaleValidation()
		{
			this.timescaleValidationOn = false;
			this.SaveTimescales();
		}

		/// <summary>
		/// Allow the TimeLine to validate the TimeScaleTiers.
		/// </summary>
		public void ResumeTimescaleValidation()
		{
			// timescaleValidationOn is set before validating, because ValidateTimescales passes everything while timescaleValidationOn
			// is false.
			this.timescaleValidationOn = true;
			if (!this.ValidateTimescales(this.timescaleTiers))
			{
				// On failure, the tiers go back to the snapshot taken by
				// SuspendTimescaleValidation before the throw. Layout is invalidated only on
				// success.
				this.RestoreTimescales();
				throw new ArgumentException("The timescales cannot be used with this TimeLine. Time intervals of the list below cannot be exceeded by the time intervals of the list above it [from top to bottom, lower times shouldn't exceed higher times, and vice versa].\n\nThis information is based on the following facts:\nTotal number of Hours, Minutes and Seconds in a day are 24, 1440, and 86400 respectively,\nTotal number of 7 days in a month are 4 (n.B.: thus 4 weeks).\nTotal number of 12 months in a year are 12.");
			}
			this.InvalidateLayout();
		}

		private void SaveTimescales()
		{
			// timescaleTiers and the three objects are saved as one set, and RestoreTimescales reads back
			// exactly this set. A new tier field needs adding to both.
			this.savedTimescaleTiers = this.timescaleTiers;
			this.topTier.SaveTweakValues();
			this.middleTier.SaveTweakValues();
			this.bottomTier.SaveTweakValues();
		}

		private void RestoreTimescales()
		{
			this.timescaleTiers = this.savedTimescaleTiers;
			this.topTier.RestoreTweakValues();
			this.middleTier.RestoreTweakValues();
			this.bottomTier.RestoreTweakValues();
		}

		internal void InvalidateLayout()
		{
			// measuresPending requests the layout pass (CalculateChunks), and itemsLayoutPending, set by InvalidateItems, requests the item
			// pass (DrawTimeline).
			this.measuresPending = true;
			this.InvalidateItems();
		}

		internal bool ValidateTimescales(TimescaleTiers timescaleTiersValue)
		{
			// Returns true without checking while validation is suspended, when inInit is set, or
			// when there are no tiers.
			if (!this.timescaleValidationOn)
			{
				return true;
			}
			if (this.inInit)
			{
				return true;
			}
			if (this.TimescaleTiers == TimescaleTiers.OneTier)
			{
				return true;
			}
			// Bottom must not exceed middle. Top is compared only in three-tier mode.
			if (!this.IsTimescaleOrderValid(this.BottomTier, this.MiddleTier))
			{
				return false;
			}
			if (this.TimescaleTiers != TimescaleTiers.ThreeTiers)
			{
				return true;
			}
			if (!this.IsTimescaleOrderValid(this.MiddleTier, this.TopTier))
			{
				return false;
			}
			return true;
		}

		/// <summary>
		/// Both scales are converted to seconds, with a month fixed at 28 days (2419200) and a year
		/// at 365 days (31536000). The first argument is valid as long as it is no longer than the
		/// second, and equal lengths pass. For example, 15 minutes (900) against 1 hour (3600)
		/// passes, but 2 hours (7200) against 1 hour fails.
		/// </summary>
		internal bool IsTimescaleOrderValid(Timescale timescaleUpper, Timescale timescaleLower)
		{
			// An interval outside the cases leaves its side at 0. The products are int, and 68
			// years (2,144,448,000) is the largest year count that fits.
			int upperSeconds = 0;
			int lowerSeconds = 0;
			switch (timescaleUpper.Interval)
			{
				case TimeLineInterval.Second:
					upperSeconds = timescaleUpper.Count;
					break;
				case TimeLineInterval.Minute:
					upperSeconds = 60 * timescaleUpper.Count;
					break;
				case TimeLineInterval.Hour:
					upperSeconds = 3600 * timescaleUpper.Count;
					break;
				case TimeLineInterval.Day:
					upperSeconds = 86400 * timescaleUpper.Count;
					break;
				case TimeLineInterval.Week:
					upperSeconds = 604800 * timescaleUpper.Count;
					break;
				case TimeLineInterval.Month:
					upperSeconds = 2419200 * timescaleUpper.Count;
					break;
				case TimeLineInterval.Year:
					upperSeconds = 31536000 * timescaleUpper.Count;
					break;
			}
				switch (timescaleLower.Interval)
				{
					case TimeLineInterval.Second:
						lowerSeconds = timescaleLower.Count;
						break;
					case TimeLineInterval.Minute:
						lowerSeconds = 60 * timescaleLower.Count;
						break;
					case TimeLineInterval.Hour:
						lowerSeconds = 3600 * timescaleLower.Count;
						break;
					case TimeLineInterval.Day:
						lowerSeconds = 86400 * timescaleLower.Count;
						break;
					case TimeLineInterval.Week:
						lowerSeconds = 604800 * timescaleLower.Count;
						break;
					case TimeLineInterval.Month:
						lowerSeconds = 2419200 * timescaleLower.Count;
						break;
					case TimeLineInterval.Year:
						lowerSeconds = 31536000 * timescaleLower.Count;
						break;
				}
			if (upperSeconds > lowerSeconds)
			{
				return false;
			}
			return true;
		}

		internal void InvalidateItems()
		{
			this.itemsLayoutPending = true;
			base.Invalidate();
		}

		internal void ProcessItemChange(object source, TimeLineItem timeLineItem, EditType editType)
		{
			switch (editType)
			{
				case EditType.Add:
					// Only adds coming from this.items are checked against FilterConditionApplied and
					// passed to layoutItems. Adds from other sources go straight to the row tree rebuild.
					if (source == this.items)
					{
						if (this.FilterConditionApplied != null && !this.FilterConditionApplied.match(timeLineItem))
						{
							this.items.InnerRemove(timeLineItem);
						}
						this.layoutItems.InnerAdd(timeLineItem);
					}
					this.RebuildRowTree();
					break;
				case EditType.Change:
				{
					this.RebuildRowTree();
					break;
				}
				case EditType.Remove:
					this.RebuildRowTree();
					if (source == this.items)
					{
						this.layoutItems.InnerRemove(timeLineItem);
					}
					this.InvalidateItems();
					timeLineItem.ownerIndex = -1;
					break;
				case EditType.Clear:
					this.InPlaceEditItem = null;
					this.RebuildRowTree();
					break;
			}

            // RebuildRows runs after every edit, including unmatched edit types.
            this.RebuildRows();
		}

        /// <summary>
        /// Processes Windows messages.
        /// </summary>
        /// <param name="msg">The Windows Message to process.</param>
        protected override void WndProc(ref Message msg)
        {
            // The wheel message is handled here and never passed to base.WndProc, so no default
            // wheel scrolling runs on top of this.
            if (msg.Msg == 0x20a)
            {
                // WM_MOUSEWHEEL keeps the wheel distance in the high word of WParam, and 120 is
                // one notch. A WParam of 0x00780000 gives 7864320 >> 16 = 120, then 120 / 120 = 1
                // notch, whatever keys the low word holds. Anything under a full notch gives 0.
                int delta = ((int)(long)msg.WParam >> 16) / 120;
                this.ScrollByWheel(delta);
                return;
            }

            base.WndProc(ref msg);
        }

        private void ScrollByWheel(int msgMouseWheelDelta)
        {
            if (this.Created && this.editingItem == null && !this.calendarDropped)
            {
                base.OnMouseWheel(msgMouseWheelDelta);
                if (this.m_HorizontalScrolling)
                {
                    // h is taken from intervalWidth, so h / intervalWidth below is always 1. Each wheel event moves
                    // FirstDate by exactly one bottom-tier unit, whatever the notch count.
                    int h = this.intervalWidth;
                    int direction = 0;
                    // A negative delta (wheel toward the user) moves later in time. A zero delta
                    // leaves direction at 0, and FirstDate does not change.
                    if (msgMouseWheelDelta < 0)
                    {
                        direction = 1;
                    }
                    else if (msgMouseWheelDelta > 0)
                    {
                        direction = -1;
                    }

                    // Years and months vary in length, so the step is the day count of the unit
                    // holding firstDate: 365 or 366 for a year, 28 to 31 for a month.
                    if (this.BottomTier.Interval == TimeLineInterval.Year)
                    {
                        float scrollPositionScalingExposed = direction * ((float)h / (float)this.intervalWidth);
                        scrollPositionScalingExposed *= DateTimeFormatInfo.CurrentInfo.Calendar.GetDaysInYear(this.firstDate.Year);
                        this.FirstDate = this.firstDate.AddDays(scrollPositionScalingExposed);
                    }
                    else if (this.BottomTier.Interval == TimeLineInterval.Month)
                    {
                        float scrollPositionScalingExposed = direction * ((float)h / (float)this.intervalWidth);
                        scrollPositionScalingExposed *= System.DateTime.DaysInMonth(this.firstDate.Year, this.firstDate.Month);
                        this.FirstDate = this.firstDate.AddDays(scrollPositionScalingExposed);
                    }
                    else
                    {
                        // Other intervals step by secondsPerInterval seconds; for example, secondsPerInterval 3600 moves one
                        // hour.
                        float scrollPositionScalingExposed = direction * ((float)h / (float)this.intervalWidth * this.secondsPerInterval);
                        this.FirstDate = this.firstDate.AddSeconds(scrollPositionScalingExposed);
                    }

                    // horizontalScrollValue is resynced to the horizontal bar after the date moves, so a later
                    // ThumbTrack does not apply the same distance again.
                    base.HScroll.Invalidate();
                    this.horizontalScrollValue = base.HScroll.Value;
                }
            }
        }

        /// <summary>
        /// Gets or sets the current vertical scroll position.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public int VerticalScrollbarPosition
        {
			get
            {
                if (base.VScroll != null)
                {
                    return base.VScroll.Value;
                }
                return 0;
            }
            set
            {
				// Pending rebuilds are flushed first so that the new position refers to current
				// rows.
				if (base.VScroll != null)
				{
					try
					{
						if (this.minMaxDatesPending)
						{
							this.UpdateMinMaxDates();
                            this.minMaxDatesPending = false;
						}
						if (this.layoutsPending)
						{
							this.UpdateLayouts();
						}
						if (this.measuresPending || this.itemsLayoutPending)
						{
							Graphics graphics = this.CreateGraphics();
							// The layout pass runs with validation on, so a suspended validation
							// is resumed here. If it throws, the catch below swallows it.
							if (!this.timescaleValidationOn)
							{
								this.ResumeTimescaleValidation();
							}

							this.CalculateChunks(graphics);
							if (this.itemsLayoutPending)
							{
								this.DrawTimeline(graphics);
							}

							graphics.Dispose();
							graphics = null;
						}
					}
					catch
					{
					}
					// This line is outside the try, so the position is set even if the flush
					// failed.
					base.VScroll.Value = value;
				}
			}
		}
        /// <summary>
        /// Scrolls the control view by the specified amount of rows/steps up.
        /// </summary>
        /// <param name="steps">Amount of rows to scroll by. This parameter must be any integer value from zero to any distance value.</param>
        /// <remarks><h5>Usage</h5>
        /// This method is "equal" to hitting the scrollbar button that is used for going one row up.
        /// 
        /// <h5>See also</h5>
        /// <seealso cref="N:Janus.Windows.TimeLine.TimeLine.ScrollDown"/>
        /// <seealso cref="N:Janus.Windows.TimeLine.TimeLine.ScrollLeft"/>
        /// <seealso cref="N:Janus.Windows.TimeLine.TimeLine.ScrollRight"/>
        /// </remarks>
        public void ScrollUp(int steps)
        {
            // base.VScroll must not be null here. With a hidden bar the call does nothing, and
            // negative steps scroll the other way.
            if (base.VScroll.Visible)
            {
                ScrollBarControl vscrollInternal = base.VScroll;
                vscrollInternal.Value = vscrollInternal.Value - steps;
            }
        }

        /// <summary>
        /// Scrolls the control view by the specified amount of rows/steps down.
        /// </summary>
        /// <param name="steps">Amount of rows to scroll by. This parameter must be any integer value from zero to any distance value.</param>
        /// <remarks><h5>Usage</h5>
        /// This method is "equal" to hitting the scrollbar button that is used for going one row down.
        /// 
        /// <h5>See also</h5>
        /// <seealso cref="N:Janus.Windows.TimeLine.TimeLine.ScrollUp"/>
        /// <seealso cref="N:Janus.Windows.TimeLine.TimeLine.ScrollLeft"/>
        /// <seealso cref="N:Janus.Windows.TimeLine.TimeLine.ScrollRight"/>
        /// </remarks>
        public void ScrollDown(int steps)
        {
            if (base.VScroll.Visible)
            {
                ScrollBarControl vscrollInternal = base.VScroll;
                vscrollInternal.Value = vscrollInternal.Value + steps;
            }
        }


        /// <summary>
        /// Scrolls the control view by the specified amount of columns/steps to the right.
        /// </summary>
        /// <param name="steps">Amount of columns to scroll by. This parameter must be any integer value from zero to any distance value.</param>
        /// <remarks><h5>Usage</h5>
        /// This method is "equal" to hitting the scrollbar button that is used for going one column to the right.
        /// 
        /// <h5>See also</h5>
        /// <seealso cref="N:Janus.Windows.TimeLine.TimeLine.ScrollDown"/>
        /// <seealso cref="N:Janus.Windows.TimeLine.TimeLine.ScrollUp"/>
        /// <seealso cref="N:Janus.Windows.TimeLine.TimeLine.ScrollLeft"/>
        /// </remarks>
        public void ScrollRight(int steps)
        {
			if (base.HScroll.Visible)
			{
				ScrollBarControl home = base.HScroll;
				home.Value = home.Value + steps;

				// The ThumbTrack branch of OnHorizontalScroll takes base.HScroll.Value minus horizontalScrollValue as its
				// step count, so horizontalScrollValue is adjusted before the call.
				this.horizontalScrollValue -= steps;
                this.OnHorizontalScroll(ScrollEventType.ThumbTrack);
			}
        }

        /// <summary>
        /// Scrolls the control view by the specified amount of columns/steps to the left.
        /// </summary>
        /// <param name="steps">Amount of columns to scroll by. This parameter must be any integer value from zero to any distance value.</param>
        /// <remarks><h5>Usage</h5>
        /// This method is "equal" to hitting the scrollbar button that is used for going one column to the left.
        /// 
        /// <h5>See also</h5>
        /// <seealso cref="N:Janus.Windows.TimeLine.TimeLine.ScrollDown"/>
        /// <seealso cref="N:Janus.Windows.TimeLine.TimeLine.ScrollUp"/>
        /// <seealso cref="N:Janus.Windows.TimeLine.TimeLine.ScrollRight"/>
        /// </remarks>
        public void ScrollLeft(int steps)
        {
			if (base.HScroll.Visible)
			{
				ScrollBarControl home = base.HScroll;
				home.Value = home.Value - steps;

				this.horizontalScrollValue += steps;
                this.OnHorizontalScroll(ScrollEventType.ThumbTrack);
			}
        }

		/// <exclude/>
		protected override void OnScrollBarScroll(int scrollCode)
		{
			try
			{
				if (!this.ValidateEdit())
				{
					switch (scrollCode)
					{
						// When ValidateEdit() is false, codes 7, 8 and 12 put the horizontal bar back to horizontalScrollValue.
						// Any other code puts the vertical bar back to topRow's row, or to 0 when
						// there is no topRow.
						case 7:
						case 8:
						case 12:
	                        {
	                            base.HScroll.Value = this.horizontalScrollValue;
	                            return;
	                        }
					}
	                int row = 0;

	                if (this.topRow != null)
	                {	// It could be the TimeLine non-virtaully scrollable, hence no vscrollbar to get from.
	                    row = this.topRow.NodeIndex;
	                }

	                base.VScroll.Value = row;
					return;
				}

				if (scrollCode > 6)
				{
					switch (scrollCode)
					{
						case 7:
						{
							// At either end of the range (Minimum or Maximum), the value is moved one
							// LargeChange inward before horizontalScrollValue is resynced.
							if (base.HScroll.Value == base.HScroll.Minimum)
							{
								base.HScroll.Value = base.HScroll.Minimum + base.HScroll.LargeChange;
							}
							if (base.HScroll.Value == base.HScroll.Maximum)
							{
								base.HScroll.Value = base.HScroll.Maximum - base.HScroll.LargeChange;
							}
							this.horizontalScrollValue = base.HScroll.Value;
							return;
						}
					}
					return;
				}

				if (this.topRow != null)
				{
					// offset is computed from the old topRow before topRow moves to the new row. Rows
					// are RowHeight − 1 pixels apart: going from row 10 to row 7 with RowHeight 20
					// gives 3 × 19 = 57 pixels down.
					int offset = (this.topRow.NodeIndex - base.VScroll.Value) * (this.RowHeight - 1);
					// visibleRows is indexed by row, so it needs an entry for every vertical position.
					this.topRow = (RowInfo)this.visibleRows[base.VScroll.Value];
					if (this.itemEditor != null)
					{
						// itemEditor moves in both branches. It is hidden only when its new top lies
						// below the client bottom or above base.Margin.
						if (this.itemEditor.Top + offset > this.ClientRectangle.Bottom || this.itemEditor.Top + offset < base.Margin)
						{
							this.itemEditor.Visible = false;
							this.itemEditor.Top += offset;
						}
						else
						{
							this.itemEditor.Top += offset;
							this.itemEditor.Visible = true;
						}
					}
					if (this.paintedItems != null)
					{
						foreach (TimeLineItem item in this.paintedItems)
						{
							// Cached item rectangles shift by the same offset, so they keep
							// matching the rows without a new layout pass.
							item.proposedLayoutRectangle.Y += offset;
						}
					}
					this.Invalidate();
				}
			}
			catch (Exception ex)
			{
				// Errors during scrolling are shown in a message box instead of being thrown.
				MessageBox.Show(ex.ToString());
			}
		}
		
		/// <exclude/>
		protected internal override void OnScrollFindNext(EventArgs e)
		{
			// The last selectedItems entry with a group row is used. The loop stops early at one whose
			// GetGroupDescriptorNode().ParentNode.Children.Group is null.
			TimeLineGroupRow groupRow = null;
			for (int i = this.selectedItems.Count - 1; i >= 0; i--)
			{
				if (this.selectedItems[i].GroupRow != null)
				{
					groupRow = this.selectedItems[i].GroupRow;
					if (groupRow.GetGroupDescriptorNode().ParentNode.Children.Group == null)
					{
						break;
					}
				}
			}

			RowNodeCollection items = null;
			RowNode currentItem = null;
			RowNode nextItem = null;
			if (groupRow != null)
			{
				// When that chain ends in null, the node's own children are searched. Otherwise
				// rowCache is searched for entries where IsDescendant(currentItem) is true.
				if (groupRow.GetGroupDescriptorNode().ParentNode.Children.Group == null)
				{
					items = groupRow.GetGroupDescriptorNode().ParentNode.Children;
				}
				else
				{
					currentItem = groupRow.GetGroupDescriptorNode().ParentNode;
					items = this.rowCache;
				}
			}
			else
			{
				currentItem = this.groupBuilder;
				items = this.rowCache;
			}

			if (items != null)
			{
				foreach (RowNode item in items)
				{
					// With no currentItem, the loop stops after the first match, so the first
					// qualifying entry in list order wins. With a currentItem, it stops at the
					// first non-matching entry after a match, so only one contiguous run is
					// searched.
					bool isCurrentItemParent = true;

					if (currentItem == null)
					{
						isCurrentItemParent = true;
						if (nextItem != null)
						{
							break;
						}
					}
					else if (item.IsDescendant(currentItem))
					{
						isCurrentItemParent = true;
					}
					else if (nextItem != null)
					{
						break;
					}
					else
					{
						isCurrentItemParent = false;
					}

					if (isCurrentItemParent)
					{
						// The earliest start at or after lastDate is picked. On equal starts, the first
						// one seen is kept.
						if (this.lastDate <= item.Record.StartTime)
						{
							if (nextItem == null || nextItem.Record.StartTime > item.Record.StartTime)
							{
								nextItem = item;
							}
						}
					}
				}

				if (nextItem != null)
				{
                    this.EnsureVisible(nextItem.Record);
				}
			}
		}

		/// <summary>
		/// Walks backward and picks the latest start at or before dateVisibleFirst. Unlike
		/// FindNextItem, there is no groupBuilder fallback, so without a search area all of rowCache is searched.
		/// </summary>
		private void FindPreviousItem(RowInfo searchArea, System.DateTime dateVisibleFirst, int firstIndex, int lastIndex)
		{
			RowNodeCollection items = null;
			RowNode currentItem = null;
			RowNode nextItem = null;

			if (searchArea != null && searchArea.Node != null)
			{
				if (searchArea.Node.Children.Group == null)
				{
					items = searchArea.Node.Children;
				}
				else
				{
					currentItem = searchArea.Node;
					items = this.rowCache;
				}
			}
			else
			{
				items = this.rowCache;
			}

			if (items != null)
			{
				for (int i = items.Count - 1; i >= 0; i--)
				{
					bool isCurrentItemParent = true;
					RowNode item = items[i];

					if (currentItem == null)
					{
						isCurrentItemParent = true;
						if (nextItem != null)
						{
							break;
						}
					}
					else if (item.IsDescendant(currentItem))
					{
						isCurrentItemParent = true;
					}
					else if (nextItem != null)
					{
						break;
					}
					else
					{
						isCurrentItemParent = false;
					}

					if (isCurrentItemParent)
					{
						TimeLineItem itemTemp = item.Record;
						if (dateVisibleFirst >= itemTemp.StartTime)
						{
							// An item starting exactly at dateVisibleFirst is skipped if it is the
							// firstIndex item or its Lane is at or past lastIndex.
							if (!(dateVisibleFirst == itemTemp.StartTime && (itemTemp.ownerIndex == firstIndex || itemTemp.Lane >= lastIndex)))
							{
								if (nextItem == null || nextItem.Record.StartTime < itemTemp.StartTime)
								{
									nextItem = item;
								}
							}
						}
					}
				}

				if (nextItem != null)
				{
					this.focusedItem = nextItem.Record;
					this.SelectItem(this.focusedItem);
					this.ScrollIntoView(nextItem);
					// Update processes the pending paint before focusedItem's location is read for the
					// area lookup.
					this.Update();
					this.focusedRow = this.GetAreaAt((int)this.focusedItem.proposedLayoutRectangle.Location.X, (int)this.focusedItem.proposedLayoutRectangle.Location.Y);
				}
				else
				{
					// When nothing is found, the area from GetPreviousGroup() is used instead.
					this.focusedItem = null;
					this.focusedRow = this.GetPreviousGroup();
					if (this.focusedRow != null)
					{
						this.SelectGroupRow(this.focusedRow);
						this.ScrollIntoView(this.focusedRow.Node);
					}
				}
			}
		}

		private void FindNextItem(RowInfo searchArea, System.DateTime dateVisibleLast, int firstIndex, int lastIndex)
		{
			RowNodeCollection items = null;
			RowNode currentItem = null;
			RowNode nextItem = null;

			if (searchArea != null && searchArea.Node != null)
			{
				if (searchArea.Node.Children.Group == null)
				{
					items = searchArea.Node.Children;
				}
				else
				{
					currentItem = searchArea.Node;
					items = this.rowCache;
				}
			}
			else
			{
				currentItem = this.groupBuilder;
				items = this.rowCache;
			}

			if (items != null)
			{
				foreach (RowNode item in items)
				{
					bool isCurrentItemParent = true;

					if (currentItem == null)
					{
						isCurrentItemParent = true;
						if (nextItem != null)
						{
							break;
						}
					}
					else if (item.IsDescendant(currentItem))
					{
						isCurrentItemParent = true;
					}
					else if (nextItem != null)
					{
						break;
					}
					else
					{
						isCurrentItemParent = false;
					}

					if (isCurrentItemParent)
					{
						TimeLineItem itemTemp = item.Record;
						if (dateVisibleLast <= itemTemp.StartTime)
						{
							// Same tie rule as FindPreviousItem, but with Lane at or before
							// lastIndex.
							if (!(dateVisibleLast == itemTemp.StartTime && (itemTemp.ownerIndex == firstIndex || itemTemp.Lane <= lastIndex)))
							{
								if (nextItem == null || nextItem.Record.StartTime > itemTemp.StartTime)
								{
									nextItem = item;
								}
							}
						}
					}
				}

				if (nextItem != null)
				{
					this.focusedItem = nextItem.Record;
					this.SelectItem(this.focusedItem);
					this.EnsureVisible(this.focusedItem);
					this.Update();
					this.focusedRow = this.GetAreaAt((int)this.focusedItem.proposedLayoutRectangle.Location.X, (int)this.focusedItem.proposedLayoutRectangle.Location.Y);
				}
				else
				{
					if (firstIndex == -1)
					{
						// With firstIndex -1 and nothing ahead, the search turns backward from
						// dateVisibleLast. FindPreviousItem never calls back here, so this cannot
						// loop.
						this.FindPreviousItem(searchArea, dateVisibleLast, firstIndex, lastIndex);
					}
					else
					{
						this.focusedItem = null;
						this.focusedRow = this.GetPreviousGroup();
						if (this.focusedRow != null)
						{
							this.SelectGroupRow(this.focusedRow);
							this.ScrollIntoView(this.focusedRow.Node);
						}
					}
				}
			}
		}

		/// <summary>
		/// Scrolls the control view such that the specified timeline item is visible.
		/// </summary>
		/// <remarks>
		/// This procedure is responsible in updating the FirstDate property to ensure, that the specified timeline item is visible.
		/// </remarks>
		public void EnsureVisible(TimeLineItem item)
		{
			this.ValidateEdit();
			if (item == null)
			{
				return;
			}

			// Rows are built first, because the search below starts from groupBuilder.
			if (this.groupBuilder == null)
			{
				this.UpdateMinMaxDates();
				this.minMaxDatesPending = false;
			}
			// A pending layout is forced now with a temporary Graphics so row positions are
			// current before scrolling. Errors are ignored.
			if (this.measuresPending && this.Created)
			{
				try
				{
					if (!this.timescaleValidationOn)
					{
						this.ResumeTimescaleValidation();
					}
					Graphics g = CreateGraphics();
					this.CalculateChunks(g);
					if (this.itemsLayoutPending)
					{
						this.DrawTimeline(g);
					}
					g.Dispose();
					g = null;
				}
				catch  
				{
				}
			}

			RowNode itemResult = null;
			itemResult = this.FindItemNode(this.groupBuilder.Children, item);
			if (itemResult != null)
			{
				this.ScrollIntoView(itemResult);
			}
		}

		/// <summary>
		/// Depth-first: a node with children is only searched through and is never matched itself.
		/// </summary>
		private RowNode FindItemNode(RowNodeCollection itemsFrom, TimeLineItem item)
		{
			foreach (RowNode itemCurrent in itemsFrom)
			{
				if (itemCurrent.Record != null)
				{
					RowNode itemResult = this.FindItemNode(itemCurrent.Children, item);
					if (itemResult == null)
					{
						continue;
					}
					return itemResult;
				}
				if (itemCurrent.Record == item)
				{
					return itemCurrent;
				}
			}
			return null;
		}

		/// <summary>
		/// Scrolls the control view such that the specified date is visible.
		/// </summary>
		/// <remarks>
		/// This procedure is responsible in updating the FirstDate property to ensure, that the specified date is visible.
		/// </remarks>
		public void EnsureVisible(System.DateTime date)
		{
			this.ValidateEdit();
			int secondsForRowSwitch = 0;
			if (this.groups.Count > 0)
			{
				// The leading group columns, groupIndent pixels each, are converted to seconds through intervalWidth
				// and secondsPerInterval, plus one second. Example: 3 groups, groupIndent 20, intervalWidth 40 and secondsPerInterval 3600 give 40
				// / 40 × 3600 + 1 = 3601 seconds.
				secondsForRowSwitch = (int)((float)(this.groupIndent * (this.groups.Count - 1)) / (float)this.intervalWidth * this.secondsPerInterval) + 1;
				if (this.showLastGroupAsRowHeader)
				{
					secondsForRowSwitch += (int)((float)this.rowHeaderWidth / (float)this.intervalWidth * this.secondsPerInterval) + 1;
				}
			}

			System.DateTime dt = date;

			this.GetItemsAreaLeft(ClientRectangle.Left);

			dt = dt.AddSeconds(-secondsForRowSwitch);
			if (dt > DateTime.MinValue)
			{
				this.FirstDate = dt;
			}
			else
			{
				// If the shifted date is not above DateTime.MinValue, minDate is used instead.
				this.FirstDate = this.minDate;
			}
		}

		private void ScrollIntoView(RowNode itemUtilizer)
		{
			if (itemUtilizer.Record == null)
			{
				return;
			}
			bool changeHandled = false;
			RowNode currentUtilizingItem;
			// Every collapsed ancestor is expanded. FormatGroupRowList(), LayoutItems() and Invalidate run once, and only if
			// something was expanded.
			for (currentUtilizingItem = itemUtilizer.ParentNode; currentUtilizingItem != null; currentUtilizingItem = currentUtilizingItem.ParentNode)
			{
				if (!currentUtilizingItem.Expanded)
				{
					currentUtilizingItem.Expanded = true;
					changeHandled = true;
				}
			}
			if (changeHandled)
			{
				this.FormatGroupRowList();
				this.LayoutItems();
                this.Invalidate();
			}

			// Scrolls the shortest distance that shows the row. At position 10 with 5 rows visible
			// (10 to 14), row 17 sets the position to 17 + 1 − 5 = 13.
			int itemRow = itemUtilizer.Record.FirstRow + itemUtilizer.Record.Lane;
			if (base.VScroll.Value + base.VScroll.LargeChange < itemRow + 1)
			{
				base.VScroll.Value = itemRow + 1 - base.VScroll.LargeChange;
			}
			else if (base.VScroll.Value > itemRow)
			{
				base.VScroll.Value = itemRow;
			}

			int secondsForRowSwitch = 0;
			// The offset uses the item's own group depth rather than all of groups. At depth 0, only
			// rowHeaderWidth counts, and only when ShowLastGroupAsRowHeader is on.
			if (itemUtilizer.Record.GroupIndex > 0)
			{
				secondsForRowSwitch = (int)((float)(this.groupIndent * itemUtilizer.Record.GroupIndex) / (float)this.intervalWidth * this.secondsPerInterval) + 1;
				if (this.showLastGroupAsRowHeader)
				{
					secondsForRowSwitch += (int)((float)this.rowHeaderWidth / (float)this.intervalWidth * this.secondsPerInterval) + 1;
				}
			}
			else if (this.groups.Count > 0 && this.ShowLastGroupAsRowHeader)
			{
				secondsForRowSwitch += (int)((float)this.rowHeaderWidth / (float)this.intervalWidth * this.secondsPerInterval) + 1;
			}
			System.DateTime dateUtilizerStart = itemUtilizer.Record.StartTime;
			if (dateUtilizerStart > DateTime.MinValue)
			{
				this.FirstDate = dateUtilizerStart.AddSeconds(-secondsForRowSwitch);
			}
			else
			{
				this.FirstDate = this.minDate;
			}
			this.TimerItem = itemUtilizer.Record;
		}

		/// <exclude/>
		protected internal override void OnScrollFindPrevious(EventArgs e)
		{
			// Find the item from where to start.
			TimeLineGroupRow groupRow = null;
			for (int i = this.selectedItems.Count - 1; i >= 0; i--)
			{
				if (this.selectedItems[i].GroupRow != null)
				{
					groupRow = this.selectedItems[i].GroupRow;
					if (groupRow.GetGroupDescriptorNode().ParentNode.Children.Group == null)
					{
						break;
					}
				}
			}

			// Find the item from where to search.
			RowNodeCollection items = null;
			RowNode currentItem = null;
			RowNode nextItem = null;
			if (groupRow != null)
			{
				if (groupRow.GetGroupDescriptorNode().ParentNode.Children.Group == null)
				{
					items = groupRow.GetGroupDescriptorNode().ParentNode.Children;
				}
				else
				{
					currentItem = groupRow.GetGroupDescriptorNode().ParentNode;
					items = this.rowCache;
				}
			}
			else
			{
				items = this.rowCache;
			}

			if (items != null)
			{
				for (int i = items.Count - 1; i >= 0; i--)
				{
					bool isCurrentItemParent = true;
					RowNode item = items[i];

					if (currentItem == null)
					{
						isCurrentItemParent = true;
						if (nextItem != null)
						{
							break;
						}
					}
					else if (item.IsDescendant(currentItem))
					{
						isCurrentItemParent = true;
					}
					else if (nextItem != null)
					{
						break;
					}
					else
					{
						isCurrentItemParent = false;
					}

					if (isCurrentItemParent)
					{
						// The comparison is strict, so an item starting exactly at firstDate is not
						// picked. The latest earlier start wins.
						if (this.firstDate > item.Record.StartTime)
						{
							if (nextItem == null || nextItem.Record.StartTime < item.Record.StartTime)
							{
								nextItem = item;
							}
						}
					}
				}

				if (nextItem != null)
				{
					this.ScrollIntoView(nextItem);
				}
			}
		}

		/// <exclude/>
		protected internal override void OnHorizontalScroll(ScrollEventType eventType)
		{
			// pscap is the pixel distance per factor step: a whole column (intervalWidth) for button and page
			// moves, 8 pixels for ThumbTrack. ThumbPosition and EndScroll keep factor 0 and only
			// re-clamp.
			int factor = 0;
			int pscap = 0;
			System.DateTime dateScrolled = FirstDate;
			switch (eventType)
			{
				case ScrollEventType.SmallDecrement:
					factor = -1;
					pscap = this.intervalWidth;
					break;
				case ScrollEventType.SmallIncrement:
					factor = 1;
					pscap = this.intervalWidth;
					break;
				case ScrollEventType.LargeDecrement:
					// Integer division drops any remainder, so 200 / 40 gives 5 and 230 / 40 also
					// gives 5.
					factor = -base.HScroll.LargeChange / base.HScroll.SmallChange;
					pscap = this.intervalWidth;
					break;
				case ScrollEventType.LargeIncrement:
					factor = (base.HScroll.LargeChange / base.HScroll.SmallChange);
					pscap = this.intervalWidth;
					break;
				case ScrollEventType.ThumbPosition:
					pscap = this.intervalWidth;
					break;
				case ScrollEventType.EndScroll:
					pscap = this.intervalWidth;
					break;
				case ScrollEventType.ThumbTrack:
					factor = base.HScroll.Value - this.horizontalScrollValue;
					pscap = 8;
					break;
			}
			if (this.BottomTier.Interval == TimeLineInterval.Year)
			{
				// Whole-column moves use AddYears or AddMonths, which keep calendar lengths.
				// Partial moves go through the day count of firstDate's year or month. If intervalWidth divides 8,
				// ThumbTrack also takes the whole-column path.
				if (pscap % this.intervalWidth == 0)
				{
					int resultingFactor = factor * pscap / this.intervalWidth;
					dateScrolled = this.firstDate.AddYears(resultingFactor * this.BottomTier.Count);
				}
				else
				{
					float resultingFactor = factor * ((float)pscap / (float)this.intervalWidth);
					resultingFactor *= DateTimeFormatInfo.CurrentInfo.Calendar.GetDaysInYear(this.firstDate.Year);
					this.horizontalScrollValue = base.HScroll.Value;
					dateScrolled = this.firstDate.AddDays(resultingFactor * this.BottomTier.Count);
				}
			}
			else if (this.BottomTier.Interval == TimeLineInterval.Month)
			{
				if (pscap % this.intervalWidth == 0)
				{
					int resultingFactor = factor * pscap / this.intervalWidth;
					dateScrolled = this.firstDate.AddMonths(resultingFactor * this.BottomTier.Count);
				}
				else
				{
					// Example: factor 5, pscap 8, intervalWidth 40 and a 30-day month give 5 × 0.2 × 30 = 30
					// days, times BottomTier.Count.
					float resultingFactor = factor * ((float)pscap / (float)this.intervalWidth);
					resultingFactor *= System.DateTime.DaysInMonth(this.firstDate.Year, this.firstDate.Month);
					this.horizontalScrollValue = base.HScroll.Value;
					dateScrolled = this.firstDate.AddDays(resultingFactor * this.BottomTier.Count);
				}
			}
			else
			{
				// Example: factor 3, pscap 8, intervalWidth 40 and secondsPerInterval 3600 give 2160 seconds. Ceiling rounds
				// partial seconds toward the later date.
				float resultingFactor = factor * ((float)pscap / (float)this.intervalWidth * this.secondsPerInterval);
				dateScrolled = this.firstDate.AddSeconds((int)Math.Ceiling(resultingFactor));
				// horizontalScrollValue is resynced only when the date actually moved, so tiny drags add up until
				// they amount to a second.
				if (dateScrolled != this.FirstDate)
				{
					this.horizontalScrollValue = base.HScroll.Value;
				}
			}

			if (dateScrolled < this.MinDate)
			{
				dateScrolled = this.MinDate;
			}

			System.DateTime dateCalculateFirstDate;
			dateCalculateFirstDate = this.LastDate;
			// The visible span LastDate − FirstDate is kept. If the new end would pass MaxDate,
			// the start is pulled back so the end sits on MaxDate. This runs after the MinDate
			// clamp, so MaxDate wins when the span does not fit.
			if (dateScrolled.Add(dateCalculateFirstDate.Subtract(FirstDate)) > this.MaxDate)
			{
				dateCalculateFirstDate = this.MaxDate;
				dateScrolled = dateCalculateFirstDate.Subtract(this.LastDate.Subtract(FirstDate));
			}
			FirstDate = dateScrolled;
		}

		#endregion

		#region Internal methods

		internal bool IsThemed
		{
			get
			{
				return this.isThemed;
			}
			set
			{
				// Only a real change repaints and calls base.InvalidateAreasStyle.
				if (this.isThemed != value)
				{
					this.isThemed = value;
					base.Invalidate();
					base.InvalidateAreasStyle(ThemedArea.Border);
				}
			}
		}

		/// <exclude/>
		protected override void OnPaintBackground(PaintEventArgs e)
		{
		}

		/// <summary>
		/// Without a themed border, a new Pen is returned on each call, and the caller owns and
		/// disposes it.
		/// </summary>
		internal Pen GetBorderPen()
		{
			// If nothing is assigned as an outline color, we want to try to override that value 
			// and set it based on visual style.
			if (this.IsAreaThemed(ThemedArea.Border))
			{
				if (this.dragHelper == null)
				{
					// Resource names are resolved against TimeLine's namespace and are
					// case-sensitive. Magenta pixels become transparent.
					Bitmap bitmapPen = new Bitmap(typeof(TimeLine), "Office2003TimeLine.bmp");
					Bitmap bitmapPenNoFocusRectangle = new Bitmap(typeof(TimeLine), "Office2003TimeLineNoFocusRectangle.bmp");
					if (bitmapPen != null)
					{
						bitmapPen.MakeTransparent(Color.Magenta);
					}
					if (bitmapPenNoFocusRectangle != null)
					{
						bitmapPenNoFocusRectangle.MakeTransparent(Color.Magenta);
					}
					this.dragHelper = new HeaderPainter(bitmapPen, bitmapPenNoFocusRectangle, SystemColors.ControlText);
				}
				return this.dragHelper.GetTabColorPen(this.GetVisualStyle(ThemedArea.Border));
			}
			else
			{
				return new Pen(System.Drawing.SystemColors.ControlDarkDark);
			}
		}

		#endregion

		#region Event handlers

		/// <exclude/>
		protected override void OnPaint(PaintEventArgs e)
		{
			try
			{
				// dragHelper is built here and released by ReleaseThemeResources at the end of each
				// completed paint, so it is rebuilt on every paint.
				if ((this.ThemedAreas != ThemedArea.None) && ThemeRenderer.IsThemed(this.VisualStyle == Janus.Windows.TimeLine.VisualStyle.Office2003))
				{
					this.IsThemed = true;
					// The strings used for GetManifestResourceStream are CaseSensitive!
					if (this.dragHelper == null)
					{
						Bitmap bitmapPen = new Bitmap(typeof(TimeLine), "Office2003TimeLine.bmp");
						Bitmap bitmapPenNoFocusRectangle = new Bitmap(typeof(TimeLine), "Office2003TimeLineNoFocusRectangle.bmp");
						if (bitmapPen != null)
						{
							bitmapPen.MakeTransparent(Color.Magenta);
						}
						if (bitmapPenNoFocusRectangle != null)
						{
							bitmapPenNoFocusRectangle.MakeTransparent(Color.Magenta);
						}
						this.dragHelper = new HeaderPainter(bitmapPen, bitmapPenNoFocusRectangle, SystemColors.ControlText);
					}
				}
				else
				{
					this.IsThemed = false;
				}

				// Pending work runs in this order: CalculateChunks, then UpdateMinMaxDates, UpdateLayouts,
				// InitializeValueLists and the item pass DrawTimeline, all before any drawing.
				if (this.measuresPending)
				{
					if (!this.timescaleValidationOn)
					{
						this.ResumeTimescaleValidation();
					}

					this.CalculateChunks(e.Graphics);
				}

				if (this.minMaxDatesPending)
				{
					this.UpdateMinMaxDates();
					this.minMaxDatesPending = false;
				}
				if (this.layoutsPending)
				{
					this.UpdateLayouts();
				}
				if (this.rowsInvalid)
				{
					this.InitializeValueLists();
					this.rowsInvalid = false;
				}
				if (this.itemsLayoutPending)
				{
					this.DrawTimeline(e.Graphics);
				}

				// Draw the background image first.
				this.PaintBackground(e.Graphics, this.ClientRectangle, this.BackgroundImage, e.ClipRectangle, this.firstDate, this.intervalWidth, (int)this.columnWidth);

				StringFormat trimFormat = new StringFormat();
				trimFormat.FormatFlags = trimFormat.FormatFlags | StringFormatFlags.NoWrap;
				trimFormat.FormatFlags = trimFormat.FormatFlags | StringFormatFlags.FitBlackBox;
				trimFormat.LineAlignment = StringAlignment.Center;
				trimFormat.Trimming = StringTrimming.EllipsisCharacter;

				Rectangle client = this.ClientRectangle;
				// The header strip is base.Margin + 1 pixels high, and the tier scales are clipped to
				// it.
				client.Height = base.Margin + 1;

				if (this.GridLines != GridLines.None)
				{
					// Draw the grid.
					this.DrawGrid(e.Graphics, this.ClientRectangle);
				}
				// Draw the elements of the TimeLine.
				this.CreateExtraBuffer(e.Graphics, trimFormat, e.ClipRectangle);
				Region original = e.Graphics.Clip;
				Region clientHeaderAreaChecked = new Region(new Rectangle(client.Left, client.Top, client.Width, client.Height + 1));
				e.Graphics.Clip = clientHeaderAreaChecked;
				bool isFaded;

				if (this.TimescaleTiers == TimescaleTiers.ThreeTiers)
				{
					isFaded = this.showWeekNumbers;
					if (isFaded)
					{
						// The top tier is drawn unfaded when the middle tier is months, weeks or
						// days.
						if (this.MiddleTier.Interval == TimeLineInterval.Month || this.MiddleTier.Interval == TimeLineInterval.Week || this.MiddleTier.Interval == TimeLineInterval.Day)
						{
							isFaded = false;
						}
					}
					this.PaintUpperTier(e.Graphics, this.TopTier, this.firstDate, this.TopTier.Bounds, e.ClipRectangle, ThemedArea.UpperTierScale, isFaded, true);
				}
				if (this.TimescaleTiers != TimescaleTiers.OneTier)
				{
					isFaded = this.showWeekNumbers;
					// The middle tier is unfaded when the bottom tier is weeks. Its last argument
					// is true only in two-tier mode.
					if (isFaded && this.BottomTier.Interval == TimeLineInterval.Week)
					{
						isFaded = false;
					}
					this.PaintUpperTier(e.Graphics, this.MiddleTier, this.firstDate, this.MiddleTier.Bounds, e.ClipRectangle, ThemedArea.UpperTierScale, isFaded, this.timescaleTiers == TimescaleTiers.TwoTiers);
					if (this.TimescaleTiers == TimescaleTiers.ThreeTiers)
					{
						e.Graphics.DrawLine(SystemPens.ControlLightLight, this.MiddleTier.Bounds.Left, this.MiddleTier.Bounds.Top, this.MiddleTier.Bounds.Right, this.MiddleTier.Bounds.Top);
					}
				}
				this.PaintLowerTier(e.Graphics, this.firstDate, this.BottomTier.Bounds, this.columnWidth, this.intervalWidth, e.ClipRectangle, this.BottomTier.NewSchedule);

				clientHeaderAreaChecked.Dispose();
				clientHeaderAreaChecked = null;

				// The body is clipped to start right of the group columns. With 3 groups, groupIndent 20
				// and left 0, that is 2 × 20 + 0 + 1 = 41, plus RowHeaderWidth when the last group
				// is shown as a row header.
				int clientLeftJumpAhead = (this.groups.Count - 1) * this.groupIndent + client.Left + 1;
				if (this.ShowLastGroupAsRowHeader && this.groups.Count > 0)
				{
					clientLeftJumpAhead = clientLeftJumpAhead + this.RowHeaderWidth;
				}

				clientHeaderAreaChecked = new Region(new Rectangle(clientLeftJumpAhead, base.Margin + client.Top + 1, this.ClientRectangle.Width - clientLeftJumpAhead, this.ClientRectangle.Height - base.Margin));
				e.Graphics.Clip = clientHeaderAreaChecked;
				this.CreateBuffers(e.Graphics, trimFormat, e.ClipRectangle);

				clientHeaderAreaChecked.Dispose();
				clientHeaderAreaChecked = null;

				e.Graphics.Clip = original;

				trimFormat.Dispose();
				trimFormat = null;

				// The border is drawn last so nothing covers it, and theme resources are released
				// right after.
				base.DrawBorder(e.Graphics, base.BaseClientRectangle, this.dragHelper, base.GetBorderAppearance());
				this.ReleaseThemeResources();

				base.OnPaint(e);
			}
			catch
			{
			}
		}

		/// <summary>
		/// Releases the resources used for themed drawing.
		/// </summary>
		private void ReleaseThemeResources()
		{
			// Fields are nulled after disposal, so the next paint or GetBorderPen call creates
			// them again.
			if (this.dragHelper != null)
			{
				this.dragHelper.ReleaseResources();
				this.dragHelper = null;
			}

			if (this.expandedHighlightImage != null)
			{
				this.expandedHighlightImage.Dispose();
				this.expandedHighlightImage = null;
			}

			if (this.collapsedHighlightImage != null)
			{
				this.collapsedHighlightImage.Dispose();
				this.collapsedHighlightImage = null;
			}

			if (this.expandedGroupImage != null)
			{
				this.expandedGroupImage.Dispose();
				this.expandedGroupImage = null;
			}

			if (this.collapsedGroupImage != null)
			{
				this.collapsedGroupImage.Dispose();
				this.collapsedGroupImage = null;
			}

			this.ScrollBarStyle.ResetState2();
		}

		/// <exclude/>
		protected override void OnClientResize()
		{
			// ValidateEdit() runs before the items are invalidated for the new size.
			this.ValidateEdit();
            
            this.InvalidateItems();
            
        }
		#endregion

		#region Enhanced methods that returns the group of items in a specified point

		/// <summary>
		/// Gets the group row located at the current mouse position.
		/// </summary>
		/// <returns>The <see cref="N:Janus.Windows.TimeLine.TimeLineGroupRow"/> located at the current mouse position,
		/// if any; <b>null</b> otherwise.</returns>
		public TimeLineGroupRow GetGroupRowAt()
		{
			// Cursor.Position is in screen coordinates, so it is converted to client coordinates
			// first.
			Point pt = this.PointToClient(Cursor.Position);
			return this.GetGroupRowAt(pt);
		}

		/// <summary>
		/// Gets the group row located at the specified point.
		/// </summary>
		/// <returns>The <see cref="N:Janus.Windows.TimeLine.TimeLineGroupRow"/> located at the specified point,
		/// if any; <b>null</b> otherwise.</returns>
		public TimeLineGroupRow GetGroupRowAt(Point pt)
		{
			return this.GetGroupRowAt(pt.X, pt.Y);
		}

		/// <summary>
		/// Gets the group row located at the specified point.
		/// </summary>
		/// <returns>The <see cref="N:Janus.Windows.TimeLine.TimeLineGroupRow"/> located at the specified point,
		/// if any; <b>null</b> otherwise.</returns>
		public TimeLineGroupRow GetGroupRowAt(int x, int y)
		{
			try
			{
				RowInfo areaResult = this.GetAreaAt(x, y);
				if (areaResult != null && areaResult.RowType != RowType.None)
				{
					if (areaResult.RowType == RowType.Group)
					{
						return areaResult.GroupRow;
					}
					else
					{
						// For a non-group row, the walk goes up through Parent until it finds a group
						// row. If none is found, or any exception occurs, the result is null.
						areaResult = areaResult.Parent;
						while (areaResult != null)
						{
							if (areaResult.RowType == RowType.Group)
							{
								return areaResult.GroupRow;
							}
							areaResult = areaResult.Parent;
						}
					}
				}
				return null;
			}
			catch
			{
				return null;
			}
		}

		private RowInfo GetAreaAt(Point pt)
		{
			return this.GetAreaAt(pt.X, pt.Y);
		}

		private RowInfo GetAreaAt(int x, int y)
		{
			RowInfo areaResult = null;
			if (this.visibleRows != null)
			{
				foreach (RowInfo area in this.visibleRows)
				{
					// When areas overlap, the first one in visibleRows that contains the point wins. A
					// null visibleRows or no hit gives null.
					if (area.Bounds.Contains(x, y))
					{
						areaResult = area;
						break;
					}
				}
			}

			return areaResult;
		}

		private RowInfo GetAreaByIndex(int searchTag)
		{
			RowInfo areaResult = null;
			if (this.visibleRows != null)
			{
				foreach (RowInfo area in this.visibleRows)
				{
					// Returns the first area whose NodeIndex equals searchTag, or null when none does.
					if (area.NodeIndex == searchTag)
					{
						areaResult = area;
						break;
					}
				}
			}

			return areaResult;
		}

		/// <summary>
		/// Gets the area located at the current mouse position.
		/// </summary>
		/// <returns>The <see cref="N:Janus.Windows.TimeLine.TimeLineArea"/> enumeration representing the area located at the current mouse position.</returns>
		public TimeLineArea HitTest()
		{
			Point pt = Cursor.Position;
			pt = this.PointToClient(pt);
			return this.HitTest(pt.X, pt.Y);
		}

		/// <summary>
		/// Gets the area located at the specified point.
		/// </summary>
		/// <returns>The <see cref="N:Janus.Windows.TimeLine.TimeLineArea"/> enumeration representing the area located at the specified point.</returns>
		public TimeLineArea HitTest(Point pt)
		{
			return this.HitTest(pt.X, pt.Y);
		}


		#endregion


	}
}
