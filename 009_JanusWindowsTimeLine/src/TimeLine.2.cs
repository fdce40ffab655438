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
			yf = false;
			if (!cancel)
			{
				// Keeps the time of day of the current first date and takes only the year, month
				// and day from the calendar selection.
				int hr = yg.Hour;
				int mn = yg.Minute;
				int sd = yg.Second;
				FirstDate = new DateTime(xy.SelectedDate.Year, xy.SelectedDate.Month, xy.SelectedDate.Day, hr,mn,sd);
			}
			// Raised whether or not the selection was cancelled; a cancel leaves FirstDate
			// unchanged.
			OnCalendarCloseUp(EventArgs.Empty);
		}

		protected override void Dispose(bool disposing)
		{
			// acs and acr are released on both the Dispose and the finalizer path; the component
			// container xx only when disposing is true.
			if (acs != null)
			{
				acs.Dispose();
				acs = null;
			}
            if (acr != null)
            {
                acr.Dispose();
                acr = null;
            }
			if(disposing)
			{
				if (xx != null)
				{
					xx.Dispose();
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
				// Parsed as (acf && Created) || ack. Pending timescale, min/max date, layout and
				// time line recalculations are flushed first, so the date read at the right edge
				// reflects current settings.
				if(acf && Created || ack)
				{
					 Graphics g=CreateGraphics();
					if (ack)
					{
						if(!aci)
							ResumeTimescaleValidation();
						RecalculateTimeLineMeasures(g);
					}
					if (ach)
					{
						UpdateMinMaxDates();
						// Cleared here so the min/max update runs only once per pending change.
						ach = false;
					}
					if (acg)
					{
						UpdateLayouts();
					}
					if (acf)
					{
						UpdateTimeLineLayout(g);
					}
					 g.Dispose();
					g=null;
				}
				// The last date is the date under the right edge of the client area, not a stored
				// value.
				return GetDateAtPosition(ClientRectangle.Right);}
		}
		private void OnLastDateChanged(DateTime value)
		{
			// The changed event fires only when the value differs from the cached one in ace.
			if (ace != value)
			{
				ace = value;
				OnLastDateChanged(EventArgs.Empty);
			}
		}
		/// <summary>
		/// Indicates the first date of the time line.
		/// </summary>
		[Category("Dates"), Description("Represents the first visible date in the control")]
		public DateTime FirstDate
		{
			get { return yg; }
			set
			{
				// Clamps the value into the range abt..abu before anything else, so an
				// out-of-range assignment is moved to the nearest bound rather than rejected.
				if (value < abt)
				{
					value = abt;
				}
				if (value > abu)
				{
					value = abu;
				}
                if (value.Millisecond != 0)
                {
                    // Only the milliseconds are dropped, so 14:30:15.250 becomes 14:30:15 and the
                    // whole-second time line keeps whole-second positions.
                    value = new DateTime(value.Year, value.Month, value.Day, value.Hour, value.Minute, value.Second);
                }
				if (yg != value)
				{
                     
					// With a Year, Month or Week bottom tier the first date is cut to midnight.
					// This happens after the range clamp and after the equality test against yg.
					if ( BottomTier.Interval == TimeLineInterval.Year
						|| BottomTier.Interval == TimeLineInterval.Month
						|| BottomTier.Interval == TimeLineInterval.Week
						)
					{
						value = value.Date;
					}
					
					yg = value;
					OnFirstDateChanged(EventArgs.Empty);
					// Reset runs only when the stored value actually changed, after
					// FirstDateChanged has been raised.
					Reset();
				}
			}
		}
		private void InitForm()
		{
			xx = new System.ComponentModel.Container();
			ResourceManager resources = new ResourceManager(typeof(TimeLine));

			Size = new System.Drawing.Size(200, 200);
		}

		/// <summary>
		/// Gets the width of an interval in the time line.
		/// </summary>
		[Browsable(false)]
		public int IntervalWidth
		{
			get { return yh; }
		}
		private void InitBaseProps()
		{
			xw = new Timer();
			// Tool tip ticks use the system double-click time, so a click can be told apart from a
			// hover before a tip is shown.
			xw.Interval = SystemInformation.DoubleClickTime;
			xw.Tick += new EventHandler(this.HandleToolTipOnTick);
			abd = new TimeLineItemCollection(this, true);
			abe = new TimeLineItemCollection(this, false);
			abf = new TimeLineSelectedItemCollection(this);
			aeq = new TimeLineFormatConditionCollection(this);
			aau = new TimeLineStoredFilterCollection(this);
			yq = new TimeLineLayoutCollection(this);
			// Default tiers: month on top at 16 points, then week, then day at the bottom with a
			// stripline.
			aec = new Timescale(this, new Font("Verdana", (float)16), TimeLineInterval.Month);
			aed = new Timescale(this, new Font("Verdana", (float)8), TimeLineInterval.Week);
			aee  = new Timescale(this, new Font("Verdana", (float)8), TimeLineInterval.Day);
			aee.EnableStripline(true);
			yz = new TimeLineGroupCollection(this);
			acv = new WorkingHoursSchema(this);
            abi = new TimeLineFieldCollection(this);
                       aat = new TimeLineGroupHeaderTotalCollection(this);
			CalculateInitialTimeLineMeasures(null);
			yg = DateTime.Today;

			// Row height is the font height plus 13 pixels, for example 26 for a 13-pixel font.
			abp = (int)Font.GetHeight() + 13;
			CleanDataSource(true);
			this.aek = new TimeLineFormatStyle(this, PredefinedStyle.GroupRow);
			aek.Key = "GroupRowStyle";
			this.aej = new TimeLineFormatStyle(this, PredefinedStyle.RowHeader);
			aej.Key = "RowHeaderStyle";
			this.adz = new TimeLineFormatStyle(this, PredefinedStyle.Item);
			adz.Key = "ItemStyle";
			this.aei = new TimeLineFormatStyle(this, PredefinedStyle.ItemBar);
			aei.Key = "ItemBarStyle";
			this.adw = new TimeLineFormatStyle(this, PredefinedStyle.Selected);
			adw.Key = "SelectedStyle";
			this.ady = new TimeLineFormatStyle(this, PredefinedStyle.SelectedInactive);
			ady.Key = "SelectedInactiveStyle";
			this.aeg = new TimeLineFormatStyle(this, PredefinedStyle.LowerScale);
			aeg.Key = "LowerScaleStyle";
			this.aeh = new TimeLineFormatStyle(this, PredefinedStyle.UpperScale);
			aeh.Key = "UpperScaleStyle";
			this.aea = new TimeLineFormatStyle(this, PredefinedStyle.None);
			aea.Key = "TimeScaleDividerStyle";
			this.aeb = new TimeLineFormatStyle(this, PredefinedStyle.None);
			aeb.Key = "ItemDividerStyle";
			
		}
		/// <summary>
		/// Indicates whether edits are allowed.
		/// </summary>
		[DefaultValue(true)]
		[Category("Behavior"), Description("Indicates whether edits are allowed")]
		public bool AllowEdit
		{
			get { return yi; }
			set
			{
				if (yi != value)
				{
					yi = value;
					EnableEditNotAllowed();
				}
			}
		}

		public bool ForceDropOnIntervals
		{
			get { return yj; }
			set{yj = value;}
		}
		/// <summary>
		/// Indicates which options the user has when dragging items.
		/// </summary>
		[Category("Behavior"), Description("Indicates which options the user has when dragging items."), TypeConverter(typeof(FlagsEnumConverter)), DefaultValue(AllowItemDrag.All), Editor(typeof(FlagsEnumEditor), typeof(UITypeEditor))]
		public AllowItemDrag AllowItemDrag
		{
			
			get { return yk; }
			set { yk = value; }
		}
		/// <summary>
		/// Indicates whether the DropDrowCalendar should be displayed when the user press the timescale.
		/// </summary>
		[Category("Timescale"), Description("Indicates whether the DropDrowCalendar should be displayed when the user press the timescale."), DefaultValue(true)]
		public bool DropDownNavigator
		{
			get { return yl; }
			set { yl = value; }
		}

		/// <summary>
		/// Represent the data source that the TimeLine is displaying data for.
		/// </summary>
		[Category("Data"), Description("Represent the data source that the TimeLine is displaying data for"), RefreshProperties(RefreshProperties.Repaint) , DefaultValue((string)null) , TypeConverter("System.Windows.Forms.Design.DataSourceConverter, System.Design")]
		public object DataSource
		{
			get { return ym; }
			set
			{

			    // The old data is cleaned before connecting the new source. Assigning null also
			    // clears DataMember.
			    this.CleanDataSource(value == null);
				this.SetDataConnection(value, yx, false );
				ym = value;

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
			this.SetDataConnection(ym, yx, true);
		}
		/// <summary>
		/// Enables the data binding.
		/// </summary>
		/// <param name="dataSource"></param>
		/// <param name="dataMember"></param>
		public void SetDataBinding(object dataSource, string dataMember)
		{
			this.SetDataConnection(dataSource, new BindingMemberInfo(dataMember), true);
			Reset();
		}

		#region IJanusXML Members
		internal void LoadLayoutProperties(JanusLayoutReader reader, PersistenceMode options)
		{
			// yn stays true for the whole load and is cleared only at the end.
			yn = true;
			PersistenceMode mode = options;
			bool flag1 = true;
			bool flag2 = true;
			bool flag3 = true;
			bool flag4 = true;
			bool flag5 = true;
			bool flag6 = true;
			bool flag7 = true;
			bool flag8 = true;
			bool flag9 = true;
			bool flag10 = true;
			bool flag11 = true;
			// PersistenceMode.None means no filter: every section is loaded.
			if (mode != PersistenceMode.None)
			{
				flag1 = (mode & PersistenceMode.Fields) != PersistenceMode.None;
				flag2 = (mode & PersistenceMode.InternalImageList) != PersistenceMode.None;
				flag3 = (mode & PersistenceMode.AppearanceProperties) != PersistenceMode.None;
				flag4 = (mode & PersistenceMode.OtherProperties) != PersistenceMode.None;
				flag5 = (mode & PersistenceMode.StoredFilters) != PersistenceMode.None;
				flag6 = (mode & PersistenceMode.FilterCondition) != PersistenceMode.None;
				flag7 = (mode & PersistenceMode.GroupHeaderTotals) != PersistenceMode.None;
				flag9 = (mode & PersistenceMode.FormatConditions) != PersistenceMode.None;
				flag8 = (mode & PersistenceMode.DropDownCalendar) != PersistenceMode.None;
				flag10 = (mode & PersistenceMode.Groups) != PersistenceMode.None;
				flag11 = (mode & PersistenceMode.WorkingHourSchema) != PersistenceMode.None;

			}

			if (flag1)
			{
				PropertyValue value = reader["Columns"];
				// The collection is replaced even when the reader has no entry for it, so a
				// section missing from the layout ends up empty rather than keeping its old
				// contents. The save methods rely on this by skipping empty collections.
				abi = new TimeLineFieldCollection(this);
				if (value != null)
					value.DeserializeObject(abi);
			}

			if (flag10)
			{
				PropertyValue value = reader["Groups"];
				yz = new TimeLineGroupCollection(this);
				if (value != null)
					value.DeserializeObject(yz);
			}
			
			if (flag11)
			{
				PropertyValue value = reader["WorkingHoursSchema"];
				acv = new WorkingHoursSchema(this);
				if (value != null)
					value.DeserializeObject(acv);
			}
			if (flag7)
			{
				PropertyValue value = reader["GroupHeaderTotals"];
				aat = new TimeLineGroupHeaderTotalCollection(this);
				if (value != null)
					value.DeserializeObject(aat);
			}
			if (flag5)
			{
				PropertyValue value = reader["StoredFilters"];
				aau = new TimeLineStoredFilterCollection(this);
				if (value != null)
					reader.DeserializeObject("StoredFilters", aau);
			}
			if (flag6)
			{
				PropertyValue value = reader["FilterCondition"];
				if (value != null)
				{
					aav = new TimeLineFilterCondition();
			        aav.FilterCondition.Owner = this;
				    value.DeserializeObject(((TimeLineFilterCondition)aav));
					ResetTimeLineFilter();
				}
				else
				{
					// When no explicit filter condition was saved, the first stored filter that
					// reports itself as current becomes the active filter, and aav is left as it
					// was if none does.
					foreach (TimeLineStoredFilter storedFilter in aau)
					{
						if (storedFilter.IsCurrentFilter())
						{
							aav = storedFilter;
							break;
						}
					}
				}
			}

			if (flag2)
				LoadInternalImageList(reader);
			if (flag3)
				LoadAppearanceProperties(reader);
			if (flag4)
				LoadOtherProperties(reader);

			if (flag9)
			{
				PropertyValue value = reader["FormatConditions"];
				aeq = new TimeLineFormatConditionCollection(this);
				if (value != null)
					value.DeserializeObject(aeq);
			}

			if (flag8)
			{
				PropertyValue value = reader["DropDownCalendar"];
				if (value != null)
					value.DeserializeObject(xy);
			}
			yn = false;
			
		}

		private void SaveGroups(JanusLayoutWriter writer)
		{
			if (yz.Count > 0)
				writer.AddValue("Groups",yz);
		}
		private void SaveWorkingHoursSchema(JanusLayoutWriter writer)
		{
			// Written when either exceptions or working-hour ranges exist; an empty schema is left
			// out and reloads as a fresh one.
			if (acv.Exceptions.Count > 0 || acv.WorkingHoursRange.Count >0)
				writer.AddValue("WorkingHoursSchema",acv);
		}
		private void SaveFields(JanusLayoutWriter writer)
		{
			if (abi.Count > 0)
				writer.AddValue("Columns", abi);
		}

		private void SaveFormatConditions(JanusLayoutWriter writer)
		{
			if (aeq.Count > 0)
				writer.AddValue("FormatConditions", aeq);
		}

		private void SaveItems(JanusLayoutWriter writer)
		{
			if (abe.Count > 0)
				writer.AddValue("Items", abe);
		}

		private void SaveGroupHeaderTotals(JanusLayoutWriter writer)
		{
			if (aat.Count>0)
				writer.AddValue("GroupHeaderTotals", aat);

		}

		private void SaveStoredFilters(JanusLayoutWriter writer)
		{
			if (aau.Count > 0)
				writer.AddValue("StoredFilters", aau);
		}

		private void SaveFilterCondition(JanusLayoutWriter writer)
		{
			// Only a standalone filter condition is written. A stored filter used as the current
			// filter is restored on load through IsCurrentFilter instead.
			if (aav != null && aav is TimeLineFilterCondition)
				writer.AddValue("FilterCondition", aav);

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
				this.SaveAppearanceProperties(writer);
			if ((mode & PersistenceMode.OtherProperties) != PersistenceMode.None)
				this.SaveOtherProperties(writer);

		}
		#region IJanusXmlLayoutsSupport Members

		private void LoadInternalImageList(JanusLayoutReader reader)
		{

			if (aew != null)
				aew = null;

			// A new list is built on every load, and the current property values act as defaults
			// for any missing entries.
			aew = new System.Windows.Forms.ImageList();

			// ColorDepth
			aew.ColorDepth = (System.Windows.Forms.ColorDepth)JanusLayoutReader.GetPropertyValue(reader, "InternalImageList.ColorDepth", typeof(System.Windows.Forms.ColorDepth), aew.ColorDepth);
			// ImageSize
			aew.ImageSize = (System.Drawing.Size)JanusLayoutReader.GetPropertyValue(reader, "InternalImageList.ImageSize", typeof(System.Drawing.Size), aew.ImageSize);
			// ImageStream
			aew.ImageStream = (System.Windows.Forms.ImageListStreamer)JanusLayoutReader.GetPropertyValue(reader, "InternalImageList.ImageStream", typeof(System.Windows.Forms.ImageListStreamer), aew.ImageStream);
			// TransparentColor
			aew.TransparentColor = (System.Drawing.Color)JanusLayoutReader.GetPropertyValue(reader, "InternalImageList.TransparentColor", typeof(System.Drawing.Color), aew.TransparentColor);

		}

		private void SaveInternalImageList(JanusLayoutWriter writer)
		{
			// Nothing is written for an empty list, so loading such a layout produces an empty
			// list with default settings.
			if (aew != null && aew.Images.Count > 0)
			{
				writer.AddValue("InternalImageList.ColorDepth", aew.ColorDepth);
				writer.AddValue("InternalImageList.ImageSize", aew.ImageSize);
				writer.AddValue("InternalImageList.ImageStream", aew.ImageStream);
				writer.AddValue("InternalImageList.TransparentColor", aew.TransparentColor);
			}
		}
		#endregion
		#endregion
	}
}
