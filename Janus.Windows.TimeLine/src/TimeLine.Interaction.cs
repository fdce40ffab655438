/*
 * Handles pointer interaction for the timeline control: hit testing, stepping the current item by
 * start time, hover tooltips and hot group rows, drag moves and resizes with edge auto-scroll, and
 * committing in-place edits. A drag begins in OnMouseMove, which picks a drag type from where the
 * button went down. DragInitiate then clones the selected items and blocks in DoDragDrop. While
 * the drag runs, OnQueryContinueDrag turns the cursor into a snapped date and updates only the
 * clones through AllMove, ColDrag or RowDrag. Once a drop is reported, MouseRedrop copies the
 * clone values back to the bound items, and the shared drag fields are reset.
 */
using System;
using System.Data;
using System.Globalization;
using System.Collections;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Security;
using System.Security.Permissions;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Xml.Serialization;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;
using Janus.Windows.TimeLine;
using Janus.Windows.TimeLine.Design;
using Janus.Windows.TimeLine.Internal;
using System.Runtime.CompilerServices;

namespace Janus.Windows.TimeLine
{
	public partial class TimeLine : ScrollableBase, IJanusXmlLayoutsSupport, ISupportInitialize
    {
		#region Internal

        /// <include file="doc.xml" path="doc/HitTest/method[1]/*" />
        /// <param name="x">The target x-coordinate, in scroll client coordinates.</param>
        /// <param name="y">The target y-coordinate, in scroll client coordinates.</param>
        public TimeLineArea HitTest(int x, int y)
        {
            // Points outside ClientRectangle give None. Inside it, the middle, bottom and top
            // tiers are tested before items, so a tier overlapping an item wins.
            if (this.ClientRectangle.Contains(x, y))
            {
                if (MiddleTier.Bounds.Contains(x, y))
                {
                    return TimeLineArea.MiddleTier;
                }
                if (BottomTier.Bounds.Contains(x, y))
                {
                    return TimeLineArea.BottomTier;
                }
                if (TopTier.Bounds.Contains(x, y))
                {
                    return TimeLineArea.TopTier;
                }
                if (this.GetItemAt(x, y) != null)
                {
                    return TimeLineArea.TimeLineItem;
                }

                // Rows are scanned in visibleRows order, and the first row whose Bounds contain
                // the point decides the result.
                if (this.visibleRows != null)
                {
                    foreach (RowInfo row in this.visibleRows)
                    {
                        if (row.Bounds.Contains(x, y))
                        {
                            // On a group row, its GroupRowRectangle is treated as the expand box
                            // and the rest of the row as the group row itself.
                            if (row.RowType == RowType.Group)
                            {
                                if (row.GroupRowRectangle.Contains(x, y))
                                {
                                    return TimeLineArea.ExpandBox;
                                }
                                else
                                {
                                    return TimeLineArea.GroupRow;
                                }
                            }
                            else
                            {
                                // A record row under a group can also hit its group's expand box.
                                // Its row header starts GroupIndent * GroupIndex pixels from the
                                // left edge; for example, indent 20 and GroupIndex 2 give x
                                // strictly between 40 and 40 + RowHeaderWidth.
                                if (row.GroupRow != null)
                                {
                                    if (row.GroupRowRectangle.Contains(x, y))
                                    {
                                        return TimeLineArea.ExpandBox;
                                    }
                                    int left = (int)(this.ClientRectangle.Left + GroupIndent * row.GroupIndex);
                                    if ((x > left) && (x < left + RowHeaderWidth))
                                    {
                                        return TimeLineArea.RowHeader;
                                    }
                                }
                                return TimeLineArea.Background;
                            }
                        }
                    }
                }

                // A point inside the client area that is in no visible row falls through to
                // GroupIndent.
                return TimeLineArea.GroupIndent;
            }
            else
            {
                return TimeLineArea.None;
            }
        }

        #endregion


		#region Move Methods
		public void MoveFirst()
		{
			// Starting at MaxValue with a strict comparison means that, among items sharing the
			// earliest start, the first one in Items order is kept. When Items is empty, the focus
			// zone still changes but CurrentItem does not.
			DateTime startTime = DateTime.MaxValue;
			TimeLineItem item = null;
			foreach (TimeLineItem timeLineItem in Items)
			{
				if (timeLineItem.StartTime < startTime)
				{
					startTime = timeLineItem.StartTime;
					item = timeLineItem;
				}
			}
			FocusZone = FocusZone.Items;
			if (item != null)
				CurrentItem = item;
		}
		
		
		public void MoveLast()
		{
			// The mirror of MoveFirst: the strict comparison keeps the first item met among those
			// sharing the latest start.
			DateTime startTime = DateTime.MinValue;
			TimeLineItem item = null;
			foreach (TimeLineItem timeLineItem in Items)
			{
				if (timeLineItem.StartTime > startTime)
				{
					startTime = timeLineItem.StartTime;
					item = timeLineItem;
				}
			}
			FocusZone = FocusZone.Items;
			if (item != null)
				CurrentItem = item;
		}
		
		public void MovePrevious()
		{
			if (CurrentItem != null)
				MovePrevious(CurrentItem);
		}

		/// <summary>
		/// Picks the latest start time not after the item's own start. Because &amp;&amp; binds
		/// tighter than ||, an item with the same start qualifies only if it is another item with a
		/// lower Index. For example, with the current item at 10:00 index 5, candidates at 9:00,
		/// 10:00 index 3 and 10:00 index 7 yield the index 3 item.
		/// </summary>
		public void MovePrevious(TimeLineItem item)
		{
			if (item == null) throw new ArgumentNullException();
			DateTime startTime = item.StartTime;
			DateTime maxTime = DateTime.MinValue;
			int equalIndex = item.Index;
			TimeLineItem maxItem = null;
			foreach (TimeLineItem ti in Items)
			{
				DateTime timeLineItem = ti.StartTime;
				// The >= comparison lets a later candidate with an equal time replace an earlier
				// one, so ties resolve to the last match in Items order.
				if (timeLineItem <= startTime && timeLineItem >= maxTime)
					if (timeLineItem != startTime || !item.Equals(ti) && ti.Index < equalIndex)
					{
						maxTime = timeLineItem;
						maxItem = ti;
					}
			}
			FocusZone = FocusZone.Items;
			if (maxItem != null)
				CurrentItem = maxItem;
		}
	
		public void MovePrevious(TimeLineItem item, bool sameGroup)
		{
			if (item == null) throw new ArgumentNullException();
			// When moving across groups is allowed and groups exist, plain time order is used
			// instead of row-based stepping.
			if (!sameGroup && this.Groups.Count > 0)
			{
				MovePrevious(item);
				return;
			}
			// Without groups, the row is looked up at item.Index in visibleRows.
			if (this.Groups.Count == 0)
				FindPreviousItem((RowInfo)this.visibleRows[item.Index], item.StartTime, item.Level, item.Index);
			else
			{
				// Every group row whose GroupIndex matches both the item's GroupIndex and Level -
				// 1 is searched. The result is whatever FindPreviousItem leaves in focusedItem.
				foreach (RowInfo row in this.visibleRows)
				{
					if ((row.RowType == RowType.Group) && (row.GroupIndex == item.GroupIndex) && (row.GroupIndex == item.Level - 1))
						this.FindPreviousItem(row, item.StartTime, item.Level, item.Index);
				}
				
			}
			FocusZone = FocusZone.Items;
			if (this.focusedItem != null)
			{
				EnsureVisible(this.focusedItem);
				EnsureVisible(this.focusedItem);
			}
		}
		
		public void MoveNext()
		{
			if (CurrentItem != null)
				MoveNext(CurrentItem);
		}

		/// <summary>
		/// Picks the earliest start not before the item's own start, and items with an equal start
		/// qualify only with a higher Index. The strict &lt; keeps the first match in Items order
		/// among equal times.
		/// </summary>
		public void MoveNext(TimeLineItem item)
		{
			if (item == null) throw new ArgumentNullException();
			DateTime startTime = item.StartTime;
			DateTime minTime = DateTime.MaxValue;
			TimeLineItem minItem = null;
			foreach (TimeLineItem ti in Items)
			{
				DateTime timeLineItem = ti.StartTime;
				if (timeLineItem >= startTime && timeLineItem < minTime)
					if (timeLineItem != startTime || !item.Equals(ti) && ti.Index > item.Index)
					{
						minTime = timeLineItem;
						minItem = ti;
					}
			}
			FocusZone = FocusZone.Items;
			if (minItem != null)
				CurrentItem = minItem;
		}

		public void MoveNext(TimeLineItem item, bool sameGroup)
		{
			if (item == null) throw new ArgumentNullException();
			// The same fallback as the row-based MovePrevious: without the sameGroup restriction,
			// time order across all items is used.
			if (!sameGroup && this.Groups.Count > 0)
			{
				MoveNext(item);
				return;
			}
			if (this.Groups.Count == 0)
				FindNextItem((RowInfo)this.visibleRows[item.Index], item.StartTime, item.Level, item.Index);
			else
			{
				// Row-based search mirrors MovePrevious, scanning the group rows at the item's
				// group and level and leaving the result in focusedItem.
				foreach (RowInfo row in this.visibleRows)
				{
					if ((row.RowType == RowType.Group) && (row.GroupIndex == item.GroupIndex) && (row.GroupIndex == item.Level - 1))
						this.FindNextItem(row, item.StartTime, item.Level, item.Index);
				}
			}
			FocusZone = FocusZone.Items;
			if (this.focusedItem != null)
			{
				EnsureVisible(this.focusedItem);
				EnsureVisible(this.focusedItem);
			}
		}
		
		/// <summary>
		/// item is dereferenced without a check, so a null item throws NullReferenceException.
		/// </summary>
		public TimeLineItem GetNextItem(TimeLineItem item)
		{
			if (this.Groups.Count == 0)
			{
				FindNextItem((RowInfo)visibleRows[item.Index], item.StartTime, item.Level, item.Index);
				// Reads back focusedItem after SelectNextRow, so the result is whatever that
				// call leaves there.
				return this.focusedItem;
			}
			// With groups, only the first group or record row whose GroupIndex matches the item's
			// is searched. If no row matches, null is returned and focusedItem is left as it was.
			foreach (RowInfo row in this.visibleRows)
			{
				if ((row.RowType == RowType.Group) || (row.RowType == RowType.Record))
				{
					if (row.GroupIndex == item.GroupIndex)
					{
						FindNextItem(row, item.StartTime, item.Level, item.Index);
						return this.focusedItem;
					}
				}
			}
			return null;
		}

		/// <summary>
		/// The mirror of GetNextItem: it returns focusedItem as left by FindPreviousItem, or null
		/// when no row in the item's group is visible.
		/// </summary>
		public TimeLineItem GetPreviousItem(TimeLineItem item)
		{
			if (this.Groups.Count == 0)
			{
				FindPreviousItem((RowInfo)visibleRows[item.Index], item.StartTime, item.Level, item.Index);
				return this.focusedItem;
			}
			foreach (RowInfo row in this.visibleRows)
			{
				if ((row.RowType == RowType.Group) || (row.RowType == RowType.Record))
				{
					if (row.GroupIndex == item.GroupIndex)
					{
						FindPreviousItem(row, item.StartTime, item.Level, item.Index);
						return this.focusedItem;
					}
				}
			}
			return null;
		}
		#endregion

		#region Get Item Methods
        /// <include file="doc.xml" path="doc/GetItemsFromRange/method/*" />
		public TimeLineItem[] GetItemsFromRange(DateRange range)
		{
			// Copies the ArrayList from Items.GetItems into a typed array, keeping its order; an
			// empty range yields a zero-length array.
			ArrayList list = Items.GetItems(range);
			TimeLineItem[] TLItem = new TimeLineItem[list.Count];
			int i = 0;
			foreach (TimeLineItem timeLineItem in list)
			{
				TLItem.SetValue(timeLineItem, i);
				i++;
			}
			return TLItem;
		}

        /// <include file="doc.xml" path="doc/GetItemAt/method[1]/*" />
        /// <param name="x">The target x-coordinate, in scroll client coordinates.</param>
        /// <param name="y">The target y-coordinate, in scroll client coordinates.</param>
		public TimeLineItem GetItemAt(int x, int y)
		{
			// Only items recorded in paintedItems by painting can be hit, so before the first
			// paint nothing is found.
			if (this.paintedItems == null)
				return null;
			// Points left of the items area, such as the group indent and row header columns,
			// never hit an item.
			if (x<this.GetItemsAreaLeft(ClientRectangle.Left))
				return null;
			if (MiddleTier.Bounds.Contains(x,y))
				return null;
			if (BottomTier.Bounds.Contains(x,y))
				return null;
			if (TopTier.Bounds.Contains(x,y))
				return null;

			// Scans from the end, so with overlapping rectangles the item later in paintedItems wins.
			for (int i=this.paintedItems.Count-1; i>=0; i--)
			{
				TimeLineItem item = (TimeLineItem)this.paintedItems[i];
				// proposedLayoutRectangle, the rectangle the item was laid out in, serves as its
				// hit box.
				if (item.proposedLayoutRectangle.Contains(x, y))
					return item;
			}
			return null;
		}

        /// <include file="doc.xml" path="doc/GetItemAt/method[2]/*" />
        /// <param name="pt">Point being tested for in client coordinates.</param>
        public TimeLineItem GetItemAt(Point pt)
		{
			return GetItemAt(pt.X,pt.Y);
		}

        /// <include file="doc.xml" path="doc/GetItemAt/method[3]/*" />
        public TimeLineItem GetItemAt()
        {
            // Cursor.Position is in screen coordinates, so it is converted to client coordinates
            // before testing.
            Point pt = this.PointToClient(Cursor.Position);
            return GetItemAt(pt.X, pt.Y);
        }

		#endregion
		#region M & P
		/// <summary>
		/// The setter clears RowIsHot on the old row and sets it on the new one. Group row
		/// rectangles are repainted only when group rows are themed, and assigning the same row
		/// does nothing.
		/// </summary>
		private RowInfo HotRow
		{ 
			get { return this.hotRow; } 
			set 
			{ 
				if (this.hotRow != value)
				{
					if (this.hotRow != null)
                    {
						this.hotRow.RowIsHot = false;
                        if (ShouldApplyTheme(ThemedArea.GroupRows))
                            this.Invalidate(this.hotRow.GroupRowRectangle);
                    }
					this.hotRow = value;
					if (this.hotRow != null)
                    {
						this.hotRow.RowIsHot = true;
                        if (ShouldApplyTheme(ThemedArea.GroupRows))
                            this.Invalidate(this.hotRow.GroupRowRectangle);
                    }
				}
			} 
		}

		/// <summary>
		/// A hover change first removes any tooltip of the previous item. It disposes the standard
		/// ToolTip and hides the themed window, and nulls both fields so ShowToolTip builds a fresh
		/// one.
		/// </summary>
		private TimeLineItem HotItem
		{
			get { return hoverItem; }
			set
			{
				if (hoverItem != value)
				{
					if (hoverItem != null)
					{
						if (this.toolTip != null)
						{
							this.toolTip.Dispose();
							this.toolTip = null;
						}
						if (this.myToolTip != null)
						{
							this.myToolTip.Hide();
							this.myToolTip = null;
						}
					}
					hoverItem = value;
					if (hoverItem != null)
					{
						// Starting from an empty string means any itemToolTip mode not listed
						// below shows nothing, as does empty item text.
						string tooltext = "";
						switch (itemToolTip)
						{
							case ItemToolTip.UseToolTipText:
								tooltext = hoverItem.ToolTipText;
								break;
							case ItemToolTip.UseItemText:
								tooltext = hoverItem.Text;
								break;
							case ItemToolTip.UseToolTipMember:
								tooltext = GetToolTipValue(hoverItem);
								break;
						}
						if (tooltext.Length > 0)
							ShowToolTip(hoverItem, tooltext);
					}
				}
			}
		}

		/// <summary>
		/// Repaints only when the value actually changes.
		/// </summary>
		[LocalizableAttribute(true), 
		Category("Timescale"), 
		DefaultValue(TimeFormat.TwelveHours),
		 Description("Indicates the hour time format for the TimeLine")]
		public TimeFormat TimeFormat
		{
			get { return timeFormat; }
			set
			{
				if (timeFormat != value)
				{
					timeFormat = value;
					Invalidate();
				}			
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public WorkingHoursSchema WorkingHourSchema
		{
			get { return workingHoursSchema; }
		}

		/// <summary>
		/// Applied only when the next tooltip is created, as ShowTime of the themed window or
		/// AutoPopDelay of the standard ToolTip. No range check is done.
		/// </summary>
		[DefaultValue(5000),
		 Description("Determines the length of time the tooltip remains visible if the pointer is stationary inside the tooltip region")]
		public int ToolTipDelay
		{
			get { return toolTipDelay; }
			set { toolTipDelay = value; }
		}

		private void ShowToolTip(TimeLineItem item, string tooltext)
		{
			// The AllWindows UI permission is asserted only around FindForm and reverted in the
			// finally block, even if FindForm throws.
			UIPermission p = new UIPermission(UIPermissionWindow.AllWindows);
			p.Assert();
			Form f;
			try { f = this.FindForm(); }
			finally { CodeAccessPermission.RevertAssert(); }
			// Tooltips appear only when the control has no form or its form contains focus.
			if (f == null || f.ContainsFocus)
			{
				// Themed rendering uses ToolTipWindow and otherwise a WinForms ToolTip. Either one
				// is created only when its field is null, so the text of an existing tooltip is
				// not replaced.
				if (ThemeRenderer.IsThemed(false))
				{
					if (this.myToolTip == null)
					{
						if (this.myToolTip == null)
						{
							this.myToolTip = new ToolTipWindow();
						}
						this.myToolTip.ShowTime = toolTipDelay;
						this.myToolTip.ToolTipMousePos = new Size(0, 0);
																												
						this.myToolTip.TooltipFont = this.Font;
						this.myToolTip.Display(tooltext,this);
					}
				}
				else if (this.toolTip == null)
				{
					this.toolTip = new ToolTip();
					this.toolTip.AutoPopDelay = toolTipDelay;
					this.toolTip.ShowAlways = true;
					this.toolTip.SetToolTip(this,tooltext);
				}
			}
		}
		#endregion
		#region Helper Methods
		/// <summary>
		/// Rounds a date down to the start of its interval, then down to a multiple of diff counted
		/// from a fixed origin. diff must be nonzero, because a diff of 0 throws
		/// DivideByZeroException in the modulo. A diff of 1 only truncates, and intervals not
		/// listed return the date unchanged.
		/// </summary>
		internal DateTime Floor(DateTime date, TimeLineInterval interval, int diff)
		{
			int second;
			int d;
			int hour;
			int minute;
			int year;
			int month;
			int AmountOfWeeks;
			int WeekF;
			switch(interval)
			{
				case TimeLineInterval.Second:
					if (diff!=1)
					{
						// For example, diff 15 at 10:00:37 gives 37 % 15 = 7, so the result is
						// 10:00:30.
						second = date.Second % diff;
						if (second > 0)
							date = date.AddSeconds(-second);
					}
					break;
				case TimeLineInterval.Day:
					date = date.Date;
					if (diff!=1)
					{
						// Days are counted from DateTime.MinValue, so diff 7 aligns to 7-day
						// blocks from that origin, not to weekdays.
						d = (int)(date.Ticks / TimeSpan.TicksPerDay)%diff;
						if (d > 0)
							date = date.AddDays(-d);
					}
					break;
				case TimeLineInterval.Hour:
					date = new DateTime(date.Year,date.Month,date.Day,date.Hour,0,0);
					if (diff!=1)
					{
						// Hours are counted from the same origin; since 24 is divisible by 6, diff
						// 6 aligns to 0, 6, 12 and 18 o'clock.
						hour = (int)(date.Ticks / TimeSpan.TicksPerHour)%diff;
						if (hour > 0)
							date = date.AddHours(-hour);
					}
					break;
				case TimeLineInterval.Minute:
					date = new DateTime(date.Year,date.Month,date.Day,date.Hour,date.Minute,0);
					if (diff!=1)
					{
						minute = (int)(date.Ticks / TimeSpan.TicksPerMinute)%diff;
						if (minute > 0)
							date = date.AddMinutes(-minute);
					}
					break;
				case TimeLineInterval.Year:
					date = new DateTime(date.Year,1,1,0,0,0);
					if (diff!=1)
					{
						// For example, with diff 10 a year ending in 3 moves back 3 years to one
						// ending in 0.
						year = date.Year%diff;
						if (year!=0)
							date = date.AddYears(-year);
					}
					break;
				case TimeLineInterval.Month:
					date = new DateTime(date.Year,date.Month,1,0,0,0);
					if (diff!=1)
					{
						// The month index is Year*12 + Month. With diff 3, Year*12 drops out, so
						// May (5 % 3 = 2) moves back to March, and months 3, 6, 9 and 12 stay put.
						month = (date.Year*12+date.Month)%diff;
						if (month!=0)
							date = date.AddMonths(-month);
					}
					break;
				case TimeLineInterval.Week:
					date = Floor(date, TimeLineInterval.Day, 1);
					if (diff!=1)
					{
						// Week numbers come from the current culture's calendar with this
						// control's WeekRule and FirstDayOfWeek. For example, week 7 with diff 2
						// subtracts 7 days; the date is floored only to the day, not moved to the
						// week's first day.
						AmountOfWeeks = DateTimeFormatInfo.CurrentInfo.Calendar.GetWeekOfYear(date,this.WeekRule,Utilities.ToSystemDayOfWeek(this.FirstDayOfWeek));
						WeekF = AmountOfWeeks % diff;
						if (WeekF >0)
							date = date.AddDays(-WeekF*7);
					}
					break;
			}
			return date;
		}
		#endregion

		#region Drag and Drop infrastructure

		//returns true if coordinates are outside the drag box around the start point
		internal bool IsOutsideDragSize(int x, int y)
		{	
			// The box spans twice the system DragSize and is centred on the press point. For
			// example, DragSize 4x4 with a press at (100,50) covers x 96..103 and y 46..53,
			// because Contains excludes the right and bottom edges.
			Size size = SystemInformation.DragSize;
			Rectangle dragBox =
				new Rectangle(this.mouseDownLocation.X - size.Width,
				this.mouseDownLocation.Y - size.Height,
				size.Width * 2,
				size.Height * 2);

			if (dragBox.Contains(x,y) == false)
				return true;
			return false;
		}

		//Initiates the drag
		private void DragInitiate()
		{
			// Commits or keeps any open in-place edit; its result is not checked before dragging.
			ValidateEdit();
			draggedItem = focusedItem;
			draggedItems = new ArrayList();
			// Each selected timeline item raises ItemDrag. Items not cancelled are cloned, and the
			// clone moves during the drag while the original, reachable as BoundItem, is
			// deselected and left unchanged until the drop.
			foreach (ITimeLineObject dragItem in SelectedItems)
			{
				if (dragItem.ItemType == ItemType.TimeLineItem)
				{
					ItemDragEventArgs ide = new ItemDragEventArgs(dragItem.Item, dragType);
					OnItemDrag(ide);
					if (!ide.Cancel)
					{
						TimeLineItem test = dragItem.Item.Clone();
						draggedItems.Add(test);
						if (dragItem.Item == focusedItem)
							draggedItem = test;
						dragItem.Item.selected = false;
					}
					else
						if (ide.Item == focusedItem)
						draggedItem = null;
				}
			}
			// When every item was cancelled, no drag-and-drop operation starts.
			if (draggedItems.Count == 0)
				return;
			if (draggedItem == null)
				draggedItem = (TimeLineItem)draggedItems[0];
			// The press offset from the lead item's left edge, in tier units: for example, a press
			// at x 230 on an item at x 200 with tempHTierWidth 10 gives 3. AllMove subtracts it so
			// the item stays under the cursor at the same spot.
			dragOffset = (int)((this.mouseDownLocation.X - (int)(draggedItem.proposedLayoutRectangle.X)) / tempHTierWidth);
			
			// AllowDrop is forced on so the control accepts its own drag, and the saved value is
			// restored afterwards.
			bool allowDrop = this.AllowDrop;
			Utilities.SetAllowDrop(this, true);
			this.dragging = true;

			
			// DoDragDrop blocks until drop or cancel. A move drag offers Copy, Move and Scroll
			// effects, while a resize offers only Move.
			if (dragType == ItemDragType.Move)
				this.DoDragDrop(
					draggedItem, DragDropEffects.Copy |
					DragDropEffects.Move | DragDropEffects.Scroll);
			else
				this.DoDragDrop(draggedItem, DragDropEffects.Move);
			// mouseUnDropped is set only when OnQueryContinueDrag sees a drop, so clone values are
			// applied only then; after a cancel they are simply discarded.
			if (this.mouseUnDropped)
			{
				this.MouseRedrop(this.PointToClient(Cursor.Position));
				this.mouseUnDropped = false;
			}
			// Every original item that got a clone is reselected, whether or not the drop was
			// applied.
			foreach (TimeLineItem x in draggedItems)
			{
				x.BoundItem.selected = true;
			}

			dragging = false;
			Utilities.SetAllowDrop(this, allowDrop);
			draggedItems = null;
			mouseDownLocation = Point.Empty;
			Invalidate();
			Update();
		}

		/// <summary>
		/// Default drag cursors are used only for move drags; resize drags turn them off.
		/// </summary>
		protected override void OnGiveFeedback(GiveFeedbackEventArgs e)
		{
			base.OnGiveFeedback(e);
			if (dragType != ItemDragType.Move)
				e.UseDefaultCursors = false;
			else
				e.UseDefaultCursors = true;
		}

		protected override void OnDragOver(DragEventArgs e)
		{
			base.OnDragOver(e);
			// During this control's own move drag, the effect is forced to Move on every
			// drag-over.
			if (this.dragging && dragType == ItemDragType.Move)
			{
				e.Effect = DragDropEffects.Move;
			}
		}

		protected override void OnDragLeave(EventArgs e)
		{
			base.OnDragLeave(e);
			// Leaving the control during its own drag reverts each clone's drag values and clears
			// the drop highlight.
			if (this.dragging)
			{
				DropNullTest();
				Invalidate();
				Update();
			}
		}
		
		/// <summary>
		/// Called repeatedly while dragging, and Escape cancels. Otherwise each call auto-scrolls
		/// near the edges, converts the cursor to a date and, when snapping is on, floors it to the
		/// bottom tier's grid.
		/// </summary>
		protected override void OnQueryContinueDrag(QueryContinueDragEventArgs e)
		{
			if (e.EscapePressed)
				e.Action = DragAction.Cancel;
			else
			{
				Point pt = this.PointToClient(Cursor.Position);
				OverScroll(pt);
				DateTime dateTime = GetDateTimeAt(pt);
				if (this.snapToGridLines && dateTime != DateTime.MinValue)
					dateTime = Floor(dateTime, this.BottomTier.Interval, this.BottomTier.Count);
				// A MinValue date means the cursor maps to no time, so the clones are reverted
				// rather than updated.
				if (dateTime == DateTime.MinValue)
					this.DropNullTest();
				else
					if (dragType == ItemDragType.Move)
				{
					AllMove(dateTime, pt);
					DropUnHighlight();
				}
				else
					if (dragType == ItemDragType.EndTimeChange)
				{
					// For an end-time resize with snapping, OOTest seconds are added after the
					// floor. The end is then clamped so it never falls before the item's start.
					if (this.snapToGridLines)
						dateTime = dateTime.AddSeconds(OOTest(dateTime, false));
					if (dateTime < draggedItem.StartTime)
						dateTime = draggedItem.StartTime;
					ColDrag(dateTime,pt);
				}
				else
				{
					// The remaining case is a start-time resize, whose start is clamped so it
					// never passes the item's end.
					if (dateTime > draggedItem.EndTime)
						dateTime = draggedItem.EndTime;
					RowDrag(dateTime,pt);
				}
				Invalidate();
			}
			// On drop, dragging is cleared and mouseUnDropped is raised, so DragInitiate applies
			// the result after DoDragDrop returns.
			if (e.Action == DragAction.Drop)
			{
				this.dragging = false;
				this.mouseUnDropped = true;
			}
			base.OnQueryContinueDrag (e);
		}

		private void DropNullTest()
		{
			foreach (TimeLineItem item in this.draggedItems)
			{
				item.ReverseDragValues();
			}
			DropUnHighlight();
		}


		//Determines the type of drop currently being held and performs the drop
		private void MouseRedrop(Point pt)
		{
			// The row is captured before any change, so it can be decided afterwards whether
			// grouped rows need rebuilding.
			RowInfo dropRow = GetRowOfItem(draggedItem.BoundItem);
			if (dragType == ItemDragType.Move)
			{
				// The target group row is looked up at the cursor's X and the lead clone's current
				// Y.
				TimeLineGroupRow dRow=GetGroupRowAt(new Point(pt.X,(int)draggedItem.proposedLayoutRectangle.Y));
				bool CanDoDataEntery = CheckCanDoDataEntry(dRow);
				// Without permission to change groups, dRow is nulled so items keep their group
				// values.
				if (!CanDoDataEntery)
					dRow = null;
				DropUnHighlight();
				DateTime rowStartTime;
				foreach (TimeLineItem x in this.draggedItems)
				{
					// With snapping, the date is read one pixel right of the clone's left edge and
					// then floored to the bottom tier's grid.
					if (this.snapToGridLines)
					{
						rowStartTime = GetDateTimeAtX((int)x.proposedLayoutRectangle.X + 1);
						rowStartTime = this.Floor(rowStartTime, this.BottomTier.Interval, this.BottomTier.Count);
					}
					else
						rowStartTime = GetDateTimeAtX((int)x.proposedLayoutRectangle.X);
					// The end keeps the clone's Duration, so a move never changes an item's
					// length.
					DateTime rowEndTime = rowStartTime + x.Duration;
					DroppingItemEventArgs die = new DroppingItemEventArgs(x.BoundItem, rowStartTime, rowEndTime, dRow);
					OnDroppingItem(die);
					// DroppingItem is raised per item, and cancelling it skips only that item; the
					// others still move.
					if (!die.Cancel)
					{
						x.BoundItem.Move(rowStartTime, rowEndTime);
						if (dRow != null)
							FillGroupRowData(dRow, x.BoundItem);
						ItemEventArgs ide = new ItemEventArgs(x.BoundItem);
						OnItemDropped(ide);
					}
				}
			}
			else if (dragType == ItemDragType.EndTimeChange)
				draggedItem.BoundItem.EndTime = draggedItem.EndTime;
			else
				draggedItem.BoundItem.StartTime = draggedItem.StartTime;
			if (dropRow != null && dropRow.GroupRow != null)
				this.RebuildRows();
			ResetDrag();
		}
        /// <summary>
        /// Writes the group row's value into the item's grouping field, then recurses through
        /// ParentRow. With nested groups, every level's value is therefore set on the item.
        /// </summary>
        private void FillGroupRowData(TimeLineGroupRow groupRow, TimeLineItem item)
        {
            item.SetValue(groupRow.Group.Field, groupRow.Value);
            if (groupRow.ParentRow != null)
                this.FillGroupRowData(groupRow.ParentRow, item);
        }
		/// <summary>
		/// Raises DraggingItem with the proposed new end; a cancel leaves the clone as it was for
		/// this poll.
		/// </summary>
		private void ColDrag(DateTime date, Point pt)
		{
			TimeLineGroupRow dGroupRow = GetGroupRowAt(pt);
			DraggingItemEventArgs drgie = new DraggingItemEventArgs(draggedItem.BoundItem,dragType,draggedItem.BoundItem.StartTime,date,dGroupRow);
			OnDraggingItem(drgie);
			if (drgie.Cancel)
				return;
			// DateTimeToPixelX gives a span in tier units, which tempHTierWidth converts to pixels
			// for the drawn width.
			double dur = DateTimeToPixelX(draggedItem.StartTime,date);
			this.draggedItem.EndTime = date;
			this.draggedItem.DragDuration = dur;
			this.draggedItem.DragWidth = dur*tempHTierWidth;
		}

		/// <summary>
		/// Raises DraggingItem with the proposed new start and the unchanged end; a cancel leaves
		/// the clone untouched.
		/// </summary>
		private void RowDrag(DateTime date, Point pt)
		{
			TimeLineGroupRow dGroupRow = GetGroupRowAt(pt);
			DraggingItemEventArgs drgie = new DraggingItemEventArgs(draggedItem.BoundItem,dragType,date,draggedItem.BoundItem.EndTime,dGroupRow);
			OnDraggingItem(drgie);
			if (drgie.Cancel)
				return;
			this.draggedItem.StartTime = date;
			double cumulativeWidth = DateTimeToPixelX(MinDate, date);
			// For example, 50 units from MinDate, visibleStartPixel 20, tempHTierWidth 10 and
			// client left 0 place the left edge at x 300.
			float dragX = this.ClientRectangle.Left + (float)((cumulativeWidth - visibleStartPixel)*tempHTierWidth);
			this.draggedItem.DragLeft = (int)dragX;
			double dragDur = DateTimeToPixelX(date,this.draggedItem.EndTime);
			this.draggedItem.DragDuration = dragDur;
			this.draggedItem.DragWidth= dragDur*tempHTierWidth;
		}

		//returns true if the items may be moved to the group row
		private bool CheckCanDoDataEntry(TimeLineGroupRow groupRow)
		{
			// A null row, or a missing GroupChange flag, gives false. Otherwise every group field
			// from this row up through its parents must be writable.
			if (groupRow != null && (this.allowItemDrag & AllowItemDrag.GroupChange) == AllowItemDrag.GroupChange)
			{
				while (groupRow != null)
				{
					if (groupRow.Group.Field.ReadOnly)
						return false;
					groupRow = groupRow.ParentRow;
				}
				return true;
			}
			return false;
		}

		private void AllMove(DateTime date, Point pt)
		{
			try
			{
				TimeLineGroupRow dGroupRow = GetGroupRowAt(pt);
				if (draggedItem == null || draggedItems == null)
					return;
				// The proposed start is the cursor date moved back by dragOffset intervals, and
				// DraggingItem reports it with an end one Duration later.
				DateTime dragStart = AddIntervals(date, -(float)dragOffset);
				DraggingItemEventArgs drgie = new DraggingItemEventArgs(draggedItem.BoundItem,dragType,dragStart,dragStart.Add(draggedItem.Duration),dGroupRow);
				OnDraggingItem(drgie);
				if (drgie.Cancel)
					return;
				// Each clone is shifted by the same amount so spacing between items is kept. For
				// example, with the cursor at 40 units, a lead DragPosition of 30 and dragOffset
				// 3, every clone shifts by 7.
				double cumulativeWidth = DateTimeToPixelX(MinDate, date);
				cumulativeWidth -= draggedItem.DragPosition;
				int level = -1;
				RowInfo row = GetAreaAt(pt);
				bool canChangeGroup = CheckCanDoDataEntry(dGroupRow);
				// A target group level is found only when groups may change and the pointer is
				// over a record row.
				if (canChangeGroup && row != null && row.RowType == RowType.Record)
				{
					if (row.GroupRow != null)
					{
						if (row.RowType == RowType.Record || row.GroupRow != null)
							level = row.GroupRow.Group.Index;
						else
							level = row.GroupRow.Group.Index + 1;
					}
					else
						level = row.GroupIndex;
				}
				foreach (TimeLineItem item in draggedItems)
				{
					item.DragPosition = item.DragPosition + (cumulativeWidth - dragOffset);
					item.DragEndPosition = item.DragEndPosition + (cumulativeWidth - dragOffset);
					// A level of -1 leaves each clone's group placement unchanged.
					if (level >= 0)
					{
						item.DragGroupLevel = level;
						item.DragLevelOffset = row.GroupIndex - level;
					}
				}
			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.ToString());
			}
		}
		#endregion

		#region overscroll
		private void OverScroll(Point pt)
		{
			bool scroll = false;
			// The test rectangle keeps the client origin but takes the control's full Bounds size.
			Rectangle r = this.ClientRectangle;
			r.Width = this.Bounds.Width;
			r.Height = this.Bounds.Height;
			if (r.Contains(pt))
			{
				// Zones are checked in order: within 20 px of the right edge scrolls right. At or
				// left of the items start scrolls left, or within 20 px of the left edge when
				// there are no group columns. Within 20 px of the bottom scrolls down, and at the
				// top tier's height or above scrolls up, so horizontal wins at corners.
				if ( pt.X >= this.ClientRectangle.Right - 20)
				{
					overscrollDirection=true;
					scroll=true;
					overscrollVertical = false;
				}
				else if ( pt.X <= this.ColumnRowTestX() || (this.ColumnRowTestX() == this.ClientRectangle.Left && pt.X <= this.ColumnRowTestX() + 20))
				{
					overscrollDirection=false;
					scroll=true;
					overscrollVertical = false;
				}
				else if ( pt.Y + 20>= this.ClientRectangle.Bottom)
				{
					overscrollDirection=true;
					scroll=true;
					overscrollVertical = true;
				}
				else if ( pt.Y <= TopTier.Height + this.ClientRectangle.Top + 1)
				{
					overscrollDirection=false;
					scroll=true;
					overscrollVertical = true;
				}
			}
			// The first call in a zone only records the time. Later calls step once each time at
			// least 50 ms have passed, since ticks divided by 10000 gives milliseconds, and
			// leaving all zones resets this.
			if (scroll == true)
			{
				if (overscroll== false)
				{
					overscroll = true;
					overTime = System.DateTime.Now.Ticks;
				}
				else
				{
					long msec = System.DateTime.Now.Ticks - overTime;
					if ((msec/10000)>= 50)
					{
						OverUpdate();
						overTime = System.DateTime.Now.Ticks;
					}
				}
			}
			else
				overscroll = false;
		}

		/// <summary>
		/// Steps the chosen scrollbar by one. Only horizontal steps also raise OnHorizontalScroll.
		/// </summary>
		private void OverUpdate()
		{	
			if (overscrollVertical)
			{
				if (overscrollDirection)
				{
					base.VScroll.Value++;
				}
				else
				{
					base.VScroll.Value--;
				}
			}
			else
			{
				if (overscrollDirection)
				{
					base.HScroll.Value++;
					OnHorizontalScroll(ScrollEventType.SmallIncrement);
				}
				else
				{
					base.HScroll.Value--;
					OnHorizontalScroll(ScrollEventType.SmallDecrement);
				}
			}
		}
        
		/// <summary>
		/// Returns the x where the items area starts: (groups - 1) * GroupIndent, plus
		/// RowHeaderWidth or one more GroupIndent. For example, 3 groups with indent 20 and header
		/// 100 give left + 140, or left + 60 without a row header.
		/// </summary>
		internal int ColumnRowTestX()
		{
			int i = this.ClientRectangle.Left;
			if (groups.Count>0)
			{
				i += (groups.Count-1)*GroupIndent;
				if (showLastGroupAsRowHeader)
				{
					i += RowHeaderWidth;
				}
				else
					i += GroupIndent;
			}
			return i;
		}
		#endregion

		#region Selection Methods
		protected override void OnMouseMove(MouseEventArgs e)
		{
			base.OnMouseMove (e);
			// A drag starts only with the left button down, a recorded press point and movement
			// beyond the drag box.
			if (e.Button == MouseButtons.Left && !mouseDownLocation.IsEmpty && IsOutsideDragSize(e.X,e.Y))
			{
				bool pickup=false;
				Rectangle rec = Utilities.ToRectangle(this.focusedItem.proposedLayoutRectangle);
				bool AddSmidge = false;
				// Items narrower than 10 px get a 10 px hit box. For them the movement direction
				// chooses the end to resize: rightward changes the end, leftward the start.
				if (rec.Width < 10)
				{
					rec.Width=10;
					AddSmidge = true;
				}
				// With resizing allowed and the press inside the item, a press within 5 px of the
				// right edge resizes the end. Within 5 px of the left edge resizes the start, and
				// anywhere else moves the item when moving is allowed.
				if (((this.allowItemDrag & AllowItemDrag.Resize) == AllowItemDrag.Resize) && rec.Contains(mouseDownLocation))
				{
					
					if (AddSmidge)
					{
						if (mouseDownLocation.X < e.X)
							dragType = ItemDragType.EndTimeChange;
						else
							dragType = ItemDragType.StartTimeChange;
						pickup=true;
					}
					else
						if (mouseDownLocation.X >= (rec.Right-5))
					{
						dragType = ItemDragType.EndTimeChange;
						pickup=true;
					}
					else
						if (mouseDownLocation.X <= (rec.X+5))
					{
						dragType = ItemDragType.StartTimeChange;
						pickup=true;
					}
					else
						if ((this.allowItemDrag & AllowItemDrag.Move)==AllowItemDrag.Move)
					{
						dragType = ItemDragType.Move;
						pickup=true;
					}
				}
				else
					if ((this.allowItemDrag & AllowItemDrag.Move)==AllowItemDrag.Move)
				{
					dragType = ItemDragType.Move;
					pickup=true;
				}
				if (pickup)
				{
					// DragInitiate blocks for the whole drag; returning afterwards skips hover
					// handling for this event.
					DragInitiate();
					return;
				}
			}
			// During a range selection, a cursor past the right or left edge moves FirstDate by
			// HOffsetDiff seconds, which scrolls the view while extending the range.
			if (selectingRange)
			{
				DateTime endTime = this.GetDateTimeAtX(e.X);
				if (endTime == System.DateTime.MinValue)
				{
					if (e.X >= ClientRectangle.Right)
					{
						endTime = this.GetDateTimeAtX(this.ClientRectangle.Right).AddSeconds(this.HOffsetDiff(false));
						this.FirstDate = firstDate.AddSeconds(this.HOffsetDiff(false));
					}
					else if (e.X <= ClientRectangle.Left)
					{
						endTime = firstDate.AddSeconds(-this.HOffsetDiff(true));
						this.FirstDate = endTime;
					}
				}
				endTime = this.Floor(endTime,this.BottomTier.Interval,this.BottomTier.Count);
				

				// boundsDiffRange always runs from the earlier to the later of the anchor and the
				// cursor, with its end pushed out by HOffsetDiff(false) seconds.
				if (endTime < boundsStartTime)
				{
					if (endTime != boundsDiffRange.Start)
					{
						boundsDiffRange.Start = endTime;
						boundsDiffRange.End = boundsStartTime.AddSeconds(this.HOffsetDiff(false));
					}
				}
				else if ((endTime != boundsDiffRange.Start)||(endTime != boundsDiffRange.End))
				{
					boundsDiffRange.End = endTime.AddSeconds(this.HOffsetDiff(false));
					boundsDiffRange.Start = boundsStartTime;
				}
				// Only the bottom tier is repainted while a range is being selected.
				this.Invalidate(this.BottomTier.Bounds );
				return;
			}
			// Hover over an item updates HotItem, and the hot row is left as is. Off any item, a
			// row becomes hot only when the pointer is inside the group row rectangle of a group
			// row or a grouped record row.
			TimeLineItem overitem = GetItemAt(e.X,e.Y);
			this.HotItem = overitem;
			
			if (overitem == null)
			{
				RowInfo hotRow = GetAreaAt(e.X,e.Y);
				if (hotRow != null && (hotRow.RowType == RowType.Group || hotRow.GroupRow != null))
				{
					if (hotRow.GroupRowRectangle.Contains(e.X,e.Y))
					{
						this.HotRow = hotRow;
						return;
					}
				}
				this.HotRow = null; 
			}
		}
		#endregion
		
		protected override void  OnGotFocus(EventArgs e)
		{
			base.OnGotFocus (e);
			Invalidate();
		}

		protected override void  OnLostFocus(EventArgs e)
		{
			base.OnLostFocus (e);
			// An open calendar dropdown is closed on focus loss, closing its month dropdown first
			// when that is visible.
			if (calendarDropped)
			{
				if (this.dropDownCalendar.monthDropDown != null && this.dropDownCalendar.monthDropDown.Visible)
				{
					this.dropDownCalendar.monthDropDown.UnDrop(false);
				}
				dropDownCalendar.UnDrop(false);
			}
			Invalidate();
		}

		protected override void OnMouseLeave(EventArgs e)
		{
			base.OnMouseLeave (e);
			// Clearing both hides any tooltip and removes the hot row highlight.
			HotItem = null;
			HotRow = null;
		}



		#region Editing
		/// <summary>
		/// Changing the item resets hotItemTimer and marks the previous item's timer as elapsed.
		/// The new item is marked not elapsed and the timer restarts at 300 ms; assigning the same
		/// item does nothing.
		/// </summary>
		private TimeLineItem TimerItem
		{
			get { return timerItem; }
			set
            {
                if (timerItem != value)
                {
                    hotItemTimer = 0;
                    if (timerItem != null)
                    {
                        timerItem.TimerElapsed = true;
                    }
                    timerItem = value;
                    if (timerItem != null)
                    {
                        timerItem.TimerElapsed = false;
                        timer.Interval = 300;
                        timer.Start();
                    }
                }
            }
		}
		#endregion

		#region InPlace Editing 
		/// <summary>
		/// Discards the editor without copying its text back, unlike clearing InPlaceEditItem.
		/// itemEditor must exist, or Dispose throws.
		/// </summary>
		internal void StopEdit()
		{
			editingItem = null;
			itemEditor.Dispose();
			itemEditor = null;
		}

		/// <summary>
		/// Raises ValidatingItemText. If accepted, clearing InPlaceEditItem copies the text,
		/// notifies and disposes the editor. If cancelled, focus returns to the text box and false
		/// is returned. With no editor it only clears hover and returns true.
		/// </summary>
		internal bool ValidateEdit()
		{
			if (itemEditor != null)
			{
				string newText = itemEditor.textBox.Text;
				ValidatingItemTextEventArgs e = new ValidatingItemTextEventArgs(editingItem, newText);
				OnValidatingItemText(e);
				if (!e.Cancel)
				{
					InPlaceEditItem = null; 
				}
				else
				{
					Utilities.FocusControl(itemEditor.textBox);
				}
				return !e.Cancel;
			}
			else
			{
				HotItem = null;
				return true;
			}
		}

		/// <summary>
		/// Switching items commits the previous item's edited text and disposes its editor. A new
		/// item starts the timer only when editing is allowed; the editor itself is not created
		/// here.
		/// </summary>
		internal TimeLineItem InPlaceEditItem
		{
			get { return editingItem; }
			set
			{
				if (editingItem != value)
				{
					HotItem = null;
					if (itemEditor != null && editingItem != null)
					{
						editingItem.Text = itemEditor.textBox.Text;
						NotifyItemEdited(editingItem);
						itemEditor.Dispose();
						itemEditor = null;
					}
					editingItem = value;
					if (editingItem != null && allowEdit)
						timer.Start();
				}
			}
		}

		#endregion

		/// <summary>
		/// Focus cycles Items, top, middle, bottom, then back to Items, skipping tiers not shown.
		/// With TwoTiers, Items leads to the middle tier. With OneTier, the chain recurses through
		/// the top and middle cases and lands on the bottom tier.
		/// </summary>
		private FocusZone GetNextZone(FocusZone zone)
		{
			switch(zone)
			{
				case FocusZone.Items:
					if (TimescaleTiers == TimescaleTiers.ThreeTiers)
						return FocusZone.TopTierScale;
					else
						return GetNextZone(FocusZone.TopTierScale);
				case FocusZone.TopTierScale:
					if (TimescaleTiers != TimescaleTiers.OneTier)
						return FocusZone.MiddleTierScale;
					else
						return GetNextZone(FocusZone.MiddleTierScale);
				case FocusZone.MiddleTierScale:
					return FocusZone.BottomTierScale;
				case FocusZone.BottomTierScale:
					return FocusZone.Items;
				default:
					return FocusZone.BottomTierScale;
			}
		}
	}
}
