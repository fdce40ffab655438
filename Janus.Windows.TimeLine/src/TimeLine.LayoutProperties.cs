using System.ComponentModel;
using System.Windows.Forms;
using System;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;
using Janus.Windows.TimeLine.Design;

using System.Drawing;
using System.Drawing.Design;
using System.Resources;
using System.Data.Common;
using System.Runtime.Serialization;

namespace Janus.Windows.TimeLine
{
	/// <summary>
	/// Represent a schedule control.
	/// </summary>
	public partial class TimeLine : ScrollableBase, ISupportInitialize, IJanusXmlLayoutsSupport
	{
		private void DropDownCalendar_CloseUp(bool cancel)
		{
			calendarDropped = false;
			if (!cancel)
			{
				// Keeps the time of day of the current first date and takes only the year, month
				// and day from the calendar selection.
				int hr = firstDate.Hour;
				int mn = firstDate.Minute;
				int sd = firstDate.Second;
				FirstDate = new DateTime(dropDownCalendar.CurrentDate.Year, dropDownCalendar.CurrentDate.Month, dropDownCalendar.CurrentDate.Day, hr,mn,sd);
			}
			// Raised whether or not the selection was cancelled; a cancel leaves FirstDate
			// unchanged.
			OnCalendarCloseUp(EventArgs.Empty);
		}

		protected override void Dispose(bool disposing)
		{
			// toolTip and hoverTracker are released on both the Dispose and the finalizer path; the component
			// container components only when disposing is true.
			if (toolTip != null)
			{
				toolTip.Dispose();
				toolTip = null;
			}
            if (hoverTracker != null)
            {
                hoverTracker.Dispose();
                hoverTracker = null;
            }
			if(disposing)
			{
				if (components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose(disposing);
		}
		/// <summary>
		/// Gets the last date in time line.
		/// </summary>
		[Browsable(false)]
		public DateTime LastDate
		{
			get
			{
				// Parsed as (itemsLayoutPending && Created) || measuresPending. Pending timescale, min/max date, layout and
				// time line recalculations are flushed first, so the date read at the right edge
				// reflects current settings.
				if(itemsLayoutPending && Created || measuresPending)
				{
					 Graphics g=CreateGraphics();
					if (measuresPending)
					{
						if(!timescaleValidationOn)
							ResumeTimescaleValidation();
						CalculateChunks(g);
					}
					if (minMaxDatesPending)
					{
						UpdateMinMaxDates();
						// Cleared here so the min/max update runs only once per pending change.
						minMaxDatesPending = false;
					}
					if (layoutsPending)
					{
						UpdateLayouts();
					}
					if (itemsLayoutPending)
					{
						DrawTimeline(g);
					}
					 g.Dispose();
					g=null;
				}
				// The last date is the date under the right edge of the client area, not a stored
				// value.
				return GetDateTimeAtX(ClientRectangle.Right);}
		}
		private void OnLastDateChanged(DateTime value)
		{
			// The changed event fires only when the value differs from the cached one in lastDate.
			if (lastDate != value)
			{
				lastDate = value;
				OnLastDateChanged(EventArgs.Empty);
			}
		}
		/// <summary>
		/// Indicates the first date of the time line.
		/// </summary>
		[Category("Dates"), Description("Represents the first visible date in the control")]
		public DateTime FirstDate
		{
			get { return firstDate; }
			set
			{
				// Clamps the value into the range minDate..maxDate before anything else, so an
				// out-of-range assignment is moved to the nearest bound rather than rejected.
				if (value < minDate)
				{
					value = minDate;
				}
				if (value > maxDate)
				{
					value = maxDate;
				}
                if (value.Millisecond != 0)
                {
                    // Only the milliseconds are dropped, so 14:30:15.250 becomes 14:30:15 and the
                    // whole-second time line keeps whole-second positions.
                    value = new DateTime(value.Year, value.Month, value.Day, value.Hour, value.Minute, value.Second);
                }
				if (firstDate != value)
				{
                     
					// With a Year, Month or Week bottom tier the first date is cut to midnight.
					// This happens after the range clamp and after the equality test against firstDate.
					if ( BottomTier.Interval == TimeLineInterval.Year
						|| BottomTier.Interval == TimeLineInterval.Month
						|| BottomTier.Interval == TimeLineInterval.Week
						)
					{
						value = value.Date;
					}
					
					firstDate = value;
					OnFirstDateChanged(EventArgs.Empty);
					// The items are placed again only when the stored value actually changed,
					// after FirstDateChanged has been raised.
					InvalidateItems();
				}
			}
		}
		private void InitForm()
		{
			components = new System.ComponentModel.Container();
			ResourceManager resources = new ResourceManager(typeof(TimeLine));

			Size = new System.Drawing.Size(200, 200);
		}

		/// <summary>
		/// Gets the width of an interval in the time line.
		/// </summary>
		[Browsable(false)]
		public int IntervalWidth
		{
			get { return intervalWidth; }
		}
		private void InitBaseProps()
		{
			timer = new Timer();
			// Tool tip ticks use the system double-click time, so a click can be told apart from a
			// hover before a tip is shown.
			timer.Interval = SystemInformation.DoubleClickTime;
			timer.Tick += new EventHandler(this.OnPartialRefreshTimerTick);
			this.items = new TimeLineItemCollection(this, true);
			layoutItems = new TimeLineItemCollection(this, false);
			selectedItems = new TimeLineSelectedItemCollection(this);
			formatConditions = new TimeLineFormatConditionCollection(this);
			storedFilters = new TimeLineStoredFilterCollection(this);
			layouts = new TimeLineLayoutCollection(this);
			// Default tiers: month on top at 16 points, then week, then day at the bottom, its
			// measures computed on the first paint.
			topTier = new Timescale(this, new Font("Verdana", (float)16), TimeLineInterval.Month);
			middleTier = new Timescale(this, new Font("Verdana", (float)8), TimeLineInterval.Week);
			bottomTier  = new Timescale(this, new Font("Verdana", (float)8), TimeLineInterval.Day);
			bottomTier.NewSchedule = true;
			groups = new TimeLineGroupCollection(this);
			workingHoursSchema = new WorkingHoursSchema(this);
            fields = new TimeLineFieldCollection(this);
                       groupHeaderTotals = new TimeLineGroupHeaderTotalCollection(this);
			CalculateInitialTimeLineMeasures(null);
			firstDate = DateTime.Today;

			// Row height is the font height plus 13 pixels, for example 26 for a 13-pixel font.
			defaultRowHeight = (int)Font.GetHeight() + 13;
			CleanDataSource(true);
			this.groupRowFormatStyle = new TimeLineFormatStyle(this, PredefinedStyle.GroupRow);
			groupRowFormatStyle.Key = "GroupRowStyle";
			this.rowHeadersFormatStyle = new TimeLineFormatStyle(this, PredefinedStyle.RowHeader);
			rowHeadersFormatStyle.Key = "RowHeaderStyle";
			this.itemFormatStyle = new TimeLineFormatStyle(this, PredefinedStyle.Item);
			itemFormatStyle.Key = "ItemStyle";
			this.itemsBarFormatStyle = new TimeLineFormatStyle(this, PredefinedStyle.ItemBar);
			itemsBarFormatStyle.Key = "ItemBarStyle";
			this.selectedFormatStyle = new TimeLineFormatStyle(this, PredefinedStyle.Selected);
			selectedFormatStyle.Key = "SelectedStyle";
			this.selectedInactiveFormatStyle = new TimeLineFormatStyle(this, PredefinedStyle.SelectedInactive);
			selectedInactiveFormatStyle.Key = "SelectedInactiveStyle";
			this.lowerScaleTierFormatStyle = new TimeLineFormatStyle(this, PredefinedStyle.LowerScale);
			lowerScaleTierFormatStyle.Key = "LowerScaleStyle";
			this.upperScaleTiersFormatStyle = new TimeLineFormatStyle(this, PredefinedStyle.UpperScale);
			upperScaleTiersFormatStyle.Key = "UpperScaleStyle";
			this.timeLineFormatStyle = new TimeLineFormatStyle(this, PredefinedStyle.None);
			this.timeLineFormatStyle.Key = "TimeScaleDividerStyle";
			this.workingTimeFormatStyle = new TimeLineFormatStyle(this, PredefinedStyle.None);
			workingTimeFormatStyle.Key = "ItemDividerStyle";
			
		}
		/// <summary>
		/// Indicates whether edits are allowed.
		/// </summary>
		[DefaultValue(true)]
		[Category("Behavior"), Description("Indicates whether edits are allowed")]
		public bool AllowEdit
		{
			get { return allowEdit; }
			set
			{
				if (allowEdit != value)
				{
					allowEdit = value;
					EnableEditNotAllowed();
				}
			}
		}

		public bool ForceDropOnIntervals
		{
			get { return forceDropOnIntervals; }
			set{forceDropOnIntervals = value;}
		}
		/// <summary>
		/// Indicates which options the user has when dragging items.
		/// </summary>
		[Category("Behavior"), Description("Indicates which options the user has when dragging items."), TypeConverter(typeof(FlagsEnumConverter)), DefaultValue(AllowItemDrag.All), Editor(typeof(FlagsEnumEditor), typeof(UITypeEditor))]
		public AllowItemDrag AllowItemDrag
		{
			
			get { return allowItemDrag; }
			set { allowItemDrag = value; }
		}
		/// <summary>
		/// Indicates whether the DropDrowCalendar should be displayed when the user press the timescale.
		/// </summary>
		[Category("Timescale"), Description("Indicates whether the DropDrowCalendar should be displayed when the user press the timescale."), DefaultValue(true)]
		public bool DropDownNavigator
		{
			get { return dropDownNavigator; }
			set { dropDownNavigator = value; }
		}

		/// <summary>
		/// Represent the data source that the TimeLine is displaying data for.
		/// </summary>
		[Category("Data"), Description("Represent the data source that the TimeLine is displaying data for"), RefreshProperties(RefreshProperties.Repaint) , DefaultValue((string)null) , TypeConverter("System.Windows.Forms.Design.DataSourceConverter, System.Design")]
		public object DataSource
		{
			get { return this.dataSource; }
			set
			{

			    // The old data is cleaned before connecting the new source. Assigning null also
			    // clears DataMember.
			    this.CleanDataSource(value == null);
				this.SetDataBinding(value, this.dataMember, false );
				this.dataSource = value;

				if (value == null)
					DataMember = "";
			}
		}

		/// <summary>
		/// Forces the TimeLine to re-fetch the data.
		/// </summary>
		public void Refetch()
		{
			// Unlike the DataSource setter, this passes true to force the same source and member
			// to be read again.
			this.SetDataBinding(this.dataSource, this.dataMember, true);
		}
		/// <summary>
		/// Enables the data binding.
		/// </summary>
		/// <param name="dataSource"></param>
		/// <param name="dataMember"></param>
		public void SetDataBinding(object dataSource, string dataMember)
		{
			this.SetDataBinding(dataSource, new BindingMemberInfo(dataMember), true);
			InvalidateLayout();
		}

		#region IJanusXML Members
		internal void LoadLayoutProperties(JanusLayoutReader reader, PersistenceMode options)
		{
			// dataBinding stays true for the whole load and is cleared only at the end.
			dataBinding = true;
			PersistenceMode mode = options;
			bool loadFields = true;
			bool loadImageList = true;
			bool loadAppearance = true;
			bool loadOtherProperties = true;
			bool loadStoredFilters = true;
			bool loadFilterCondition = true;
			bool loadGroupHeaderTotals = true;
			bool loadDropDownCalendar = true;
			bool loadFormatConditions = true;
			bool loadGroups = true;
			bool loadWorkingHoursSchema = true;
			// PersistenceMode.None means no filter: every section is loaded.
			if (mode != PersistenceMode.None)
			{
				loadFields = (mode & PersistenceMode.Fields) != PersistenceMode.None;
				loadImageList = (mode & PersistenceMode.InternalImageList) != PersistenceMode.None;
				loadAppearance = (mode & PersistenceMode.AppearanceProperties) != PersistenceMode.None;
				loadOtherProperties = (mode & PersistenceMode.OtherProperties) != PersistenceMode.None;
				loadStoredFilters = (mode & PersistenceMode.StoredFilters) != PersistenceMode.None;
				loadFilterCondition = (mode & PersistenceMode.FilterCondition) != PersistenceMode.None;
				loadGroupHeaderTotals = (mode & PersistenceMode.GroupHeaderTotals) != PersistenceMode.None;
				loadFormatConditions = (mode & PersistenceMode.FormatConditions) != PersistenceMode.None;
				loadDropDownCalendar = (mode & PersistenceMode.DropDownCalendar) != PersistenceMode.None;
				loadGroups = (mode & PersistenceMode.Groups) != PersistenceMode.None;
				loadWorkingHoursSchema = (mode & PersistenceMode.WorkingHourSchema) != PersistenceMode.None;

			}

			if (loadFields)
			{
				PropertyValue value = reader["Columns"];
				// The collection is replaced even when the reader has no entry for it, so a
				// section missing from the layout ends up empty rather than keeping its old
				// contents. The save methods rely on this by skipping empty collections.
				fields = new TimeLineFieldCollection(this);
				if (value != null)
					value.DeserializeObject(fields);
			}

			if (loadGroups)
			{
				PropertyValue value = reader["Groups"];
				groups = new TimeLineGroupCollection(this);
				if (value != null)
					value.DeserializeObject(groups);
			}
			
			if (loadWorkingHoursSchema)
			{
				PropertyValue value = reader["WorkingHoursSchema"];
				workingHoursSchema = new WorkingHoursSchema(this);
				if (value != null)
					value.DeserializeObject(workingHoursSchema);
			}
			if (loadGroupHeaderTotals)
			{
				PropertyValue value = reader["GroupHeaderTotals"];
				groupHeaderTotals = new TimeLineGroupHeaderTotalCollection(this);
				if (value != null)
					value.DeserializeObject(groupHeaderTotals);
			}
			if (loadStoredFilters)
			{
				PropertyValue value = reader["StoredFilters"];
				storedFilters = new TimeLineStoredFilterCollection(this);
				if (value != null)
					reader.DeserializeObject("StoredFilters", storedFilters);
			}
			if (loadFilterCondition)
			{
				PropertyValue value = reader["FilterCondition"];
				if (value != null)
				{
					filterCondition = new TimeLineFilterCondition();
			        filterCondition.FilterCondition.owner = this;
				    value.DeserializeObject(((TimeLineFilterCondition)filterCondition));
					ResetTimeLineFilter();
				}
				else
				{
					// When no explicit filter condition was saved, the first stored filter that
					// reports itself as current becomes the active filter, and filterCondition is left as it
					// was if none does.
					foreach (TimeLineStoredFilter storedFilter in storedFilters)
					{
						if (storedFilter.IsDefault)
						{
							filterCondition = storedFilter;
							break;
						}
					}
				}
			}

			if (loadImageList)
				LoadInternalImageList(reader);
			if (loadAppearance)
				LoadAppearanceProperties(reader);
			if (loadOtherProperties)
				LoadBehaviorLayout(reader);

			if (loadFormatConditions)
			{
				PropertyValue value = reader["FormatConditions"];
				formatConditions = new TimeLineFormatConditionCollection(this);
				if (value != null)
					value.DeserializeObject(formatConditions);
			}

			if (loadDropDownCalendar)
			{
				PropertyValue value = reader["DropDownCalendar"];
				if (value != null)
					value.DeserializeObject(dropDownCalendar);
			}
			dataBinding = false;
			
		}

		private void SaveGroups(JanusLayoutWriter writer)
		{
			if (groups.Count > 0)
				writer.AddValue("Groups",groups);
		}
		private void SaveWorkingHoursSchema(JanusLayoutWriter writer)
		{
			// Written when either exceptions or working-hour ranges exist; an empty schema is left
			// out and reloads as a fresh one.
			if (workingHoursSchema.Exceptions.Count > 0 || workingHoursSchema.WorkingHoursRange.Count >0)
				writer.AddValue("WorkingHoursSchema",workingHoursSchema);
		}
		private void SaveFields(JanusLayoutWriter writer)
		{
			if (fields.Count > 0)
				writer.AddValue("Columns", fields);
		}

		private void SaveFormatConditions(JanusLayoutWriter writer)
		{
			if (formatConditions.Count > 0)
				writer.AddValue("FormatConditions", formatConditions);
		}

		private void SaveItems(JanusLayoutWriter writer)
		{
			if (layoutItems.Count > 0)
				writer.AddValue("Items", layoutItems);
		}

		private void SaveGroupHeaderTotals(JanusLayoutWriter writer)
		{
			if (groupHeaderTotals.Count>0)
				writer.AddValue("GroupHeaderTotals", groupHeaderTotals);

		}

		private void SaveStoredFilters(JanusLayoutWriter writer)
		{
			if (storedFilters.Count > 0)
				writer.AddValue("StoredFilters", storedFilters);
		}

		private void SaveFilterCondition(JanusLayoutWriter writer)
		{
			// Only a standalone filter condition is written. A stored filter used as the current
			// filter is restored on load through IsDefault instead.
			if (filterCondition != null && filterCondition is TimeLineFilterCondition)
				writer.AddValue("FilterCondition", filterCondition);

		}
		
		internal void SaveLayoutProperties(JanusLayoutWriter writer, PersistenceMode mode)
		{
			if ((mode & PersistenceMode.Fields) != PersistenceMode.None)
				this.SaveFields(writer);
			if ((mode & PersistenceMode.Groups) != PersistenceMode.None)
				this.SaveGroups(writer);				
			if ((mode & PersistenceMode.WorkingHourSchema) != PersistenceMode.None )
				this.SaveWorkingHoursSchema(writer);
			if ((mode & PersistenceMode.GroupHeaderTotals) != PersistenceMode.None)
				this.SaveGroupHeaderTotals(writer);
			if ((mode & PersistenceMode.StoredFilters) != PersistenceMode.None)
				this.SaveStoredFilters(writer);
			if ((mode & PersistenceMode.FilterCondition) != PersistenceMode.None)
				this.SaveFilterCondition(writer);
			if ((mode & PersistenceMode.FormatConditions) != PersistenceMode.None)
				this.SaveFormatConditions(writer);
			if ((mode & PersistenceMode.InternalImageList) != PersistenceMode.None)
				this.SaveInternalImageList(writer);
			if ((mode & PersistenceMode.AppearanceProperties) != PersistenceMode.None)
				this.SaveAppearanceLayout(writer);
			if ((mode & PersistenceMode.OtherProperties) != PersistenceMode.None)
				this.SaveBehaviorLayout(writer);

		}
		#region IJanusXmlLayoutsSupport Members

		private void LoadInternalImageList(JanusLayoutReader reader)
		{

			if (internalImageList != null)
				internalImageList = null;

			// A new list is built on every load, and the current property values act as defaults
			// for any missing entries.
			internalImageList = new System.Windows.Forms.ImageList();

			// ColorDepth
			internalImageList.ColorDepth = (System.Windows.Forms.ColorDepth)JanusLayoutReader.GetPropertyValue(reader, "InternalImageList.ColorDepth", typeof(System.Windows.Forms.ColorDepth), internalImageList.ColorDepth);
			// ImageSize
			internalImageList.ImageSize = (System.Drawing.Size)JanusLayoutReader.GetPropertyValue(reader, "InternalImageList.ImageSize", typeof(System.Drawing.Size), internalImageList.ImageSize);
			// ImageStream
			internalImageList.ImageStream = (System.Windows.Forms.ImageListStreamer)JanusLayoutReader.GetPropertyValue(reader, "InternalImageList.ImageStream", typeof(System.Windows.Forms.ImageListStreamer), internalImageList.ImageStream);
			// TransparentColor
			internalImageList.TransparentColor = (System.Drawing.Color)JanusLayoutReader.GetPropertyValue(reader, "InternalImageList.TransparentColor", typeof(System.Drawing.Color), internalImageList.TransparentColor);

		}

		private void SaveInternalImageList(JanusLayoutWriter writer)
		{
			// Nothing is written for an empty list, so loading such a layout produces an empty
			// list with default settings.
			if (internalImageList != null && internalImageList.Images.Count > 0)
			{
				writer.AddValue("InternalImageList.ColorDepth", internalImageList.ColorDepth);
				writer.AddValue("InternalImageList.ImageSize", internalImageList.ImageSize);
				writer.AddValue("InternalImageList.ImageStream", internalImageList.ImageStream);
				writer.AddValue("InternalImageList.TransparentColor", internalImageList.TransparentColor);
			}
		}
		#endregion
		#endregion
	}
}
