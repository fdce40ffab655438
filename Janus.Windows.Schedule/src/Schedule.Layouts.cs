/*
 * Saves and restores the schedule's display and editing settings as named layout entries, and
 * manages switching between ScheduleLayout objects. SaveToWriter writes only the values that
 * differ from the defaults LoadLayoutReader falls back on, so a missing entry reads back as the
 * same value. Every path stores the control's own section under DesignTimeStandardLayoutKey in a
 * ScheduleLayout. Assigning CurrentLayout goes through ApplyLayout, which deserializes that
 * section and rebinds data. LayoutData, DesignTimeLayout, LoadLayout and GetLayout serialize or
 * apply that section for a chosen PersistenceMode.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.Schedule
{
	#region Schedule
	
	/// <summary>
	/// Represents a windows control that helps organize and manage time.
	/// </summary>
	public partial class Schedule : ScrollableBase, Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport
    {
		#region Fields
		
		/// <summary>
		/// Each setting is read by key, and its stated default is used when the key is absent. Most
		/// values go straight into backing fields, but Interval, VerticalScrollBar, Weeks,
		/// HighlightCurrentTime, MultiOwner, FirstVisibleTime and Date are assigned through their
		/// properties, so those setters run during loading.
		/// </summary>
		private void LoadLayoutReader(JanusLayoutReader layoutReader)
		{			
			// Each default here must match the value SaveToWriter compares against before it skips
			// a key; otherwise a saved-then-loaded control would change.
			this.stringAlignment = (StringAlignment) JanusLayoutReader.GetPropertyValue(layoutReader, "StringAlignment", typeof(StringAlignment), StringAlignment.Center);	
			this.alphaBlendMode = (bool)JanusLayoutReader.GetPropertyValue(layoutReader, "AlphaBlendMode", typeof(bool), true);
			this.addNewMode = (AddNewMode)JanusLayoutReader.GetPropertyValue(layoutReader, "AddNewMode", typeof(AddNewMode), AddNewMode.Automatic);	
			this.allowAppointmentAutoSize = (bool)JanusLayoutReader.GetPropertyValue(layoutReader, "AllowAppointmentAutoSize", typeof(bool), true);	
			this.allowEdit = (bool)JanusLayoutReader.GetPropertyValue(layoutReader, "AllowAppointmentEdit", typeof(bool), true);
			this.allowAppointmentDrag = (AllowAppointmentDrag)JanusLayoutReader.GetPropertyValue(layoutReader, "AllowAppointmentDrag", typeof(AllowAppointmentDrag), AllowAppointmentDrag.All);	
			this.allowDelete = (bool)JanusLayoutReader.GetPropertyValue(layoutReader, "AllowAppointmentDelete", typeof(bool), true);
			this.animated = (bool)JanusLayoutReader.GetPropertyValue(layoutReader, "Animated", typeof(bool), false);
			this.applyCurrentThemeOnAppointmentsCheckboxes = (bool)JanusLayoutReader.GetPropertyValue(layoutReader, "ApplyCurrentThemeOnAppointmentCheckboxes", typeof(bool), true);
			// A value of -1 is the "not set" marker for CurrentWeek, and SaveToWriter omits the
			// key when it holds -1.
			this.currentWeek = (int)JanusLayoutReader.GetPropertyValue(layoutReader, "CurrentWeek", typeof(int), -1);
			this.copyAppointmentWhileDragging = (bool)JanusLayoutReader.GetPropertyValue(layoutReader, "CopyAppointmentWhileDragging", typeof(bool), false);
			this.weekStart = (ScheduleDayOfWeek)JanusLayoutReader.GetPropertyValue(layoutReader, "WeekStart", typeof(ScheduleDayOfWeek), ScheduleDayOfWeek.Sunday);	
			this.hiddenAppointmentMode = (HiddenAppointmentMode)JanusLayoutReader.GetPropertyValue(layoutReader, "HiddenAppointmentMode", typeof(HiddenAppointmentMode), HiddenAppointmentMode.Automatic);
			this.hideSelection = (HideSelection)JanusLayoutReader.GetPropertyValue(layoutReader, "HideSelection", typeof(HideSelection), HideSelection.HideSelection);	
			this.hourEvenOdd = (HourEvenOdd)JanusLayoutReader.GetPropertyValue(layoutReader, "HourEvenOdd", typeof(HourEvenOdd), HourEvenOdd.None);
			this.imageSource = (ImageSource)JanusLayoutReader.GetPropertyValue(layoutReader, "ImageSource", typeof(ImageSource), ImageSource.ExternalImageList);	
			this.Interval = (Interval)JanusLayoutReader.GetPropertyValue(layoutReader, "Interval", typeof(Interval), Interval.ThirtyMinutes);	
			this.maxDate =  (DateTime)JanusLayoutReader.GetPropertyValue(layoutReader, "MaxDate", typeof(DateTime), DateTime.MaxValue.Date.AddYears(-1));	
			this.minDate = (DateTime)JanusLayoutReader.GetPropertyValue(layoutReader, "MinDate", typeof(DateTime), DateTime.MinValue.AddMonths(1));		
			this.resizable = (bool)JanusLayoutReader.GetPropertyValue(layoutReader, "Resizable", typeof(bool), true);
			this.timeFormat = (TimeFormat)JanusLayoutReader.GetPropertyValue(layoutReader, "TimeFormat", typeof(TimeFormat), TimeFormat.TwelveHours);
			this.VerticalScrollBar = (VerticalScrollBar)JanusLayoutReader.GetPropertyValue(layoutReader, "VerticalScrollBar", typeof(VerticalScrollBar), VerticalScrollBar.Automatic);
			this.Weeks = (int)JanusLayoutReader.GetPropertyValue(layoutReader, "Weeks", typeof(int), 5);
			this.workingHourEnd = (TimeSpan)JanusLayoutReader.GetPropertyValue(layoutReader, "WorkEndTime", typeof(TimeSpan), new TimeSpan(17, 0, 0));
			this.workingHourStart = (TimeSpan)JanusLayoutReader.GetPropertyValue(layoutReader, "WorkStartTime", typeof(TimeSpan), new TimeSpan(8, 0, 0));
			this.HighlightCurrentTime = (TriState)JanusLayoutReader.GetPropertyValue(layoutReader, "HighlightCurrentTime", typeof(TriState), TriState.Empty);
			this.highlightWorkTime = (bool)JanusLayoutReader.GetPropertyValue(layoutReader, "HighlightWorkTime", typeof(bool), false);
			// CurrentPanel also uses -1 as its unset default, mirroring the check in SaveToWriter.
			this.currentPanel = (int)JanusLayoutReader.GetPropertyValue(layoutReader, "CurrentPanel", typeof(int), -1);				
			// The Monday to Friday flag combination is built first so it can serve as the fallback
			// for WorkingDays. SaveToWriter compares against the same combination.
			this.workWeek = ScheduleDayOfWeek.Monday | ScheduleDayOfWeek.Tuesday | ScheduleDayOfWeek.Wednesday | ScheduleDayOfWeek.Thursday | ScheduleDayOfWeek.Friday;			
			this.workWeek = (ScheduleDayOfWeek)JanusLayoutReader.GetPropertyValue(layoutReader, "WorkingDays", typeof(ScheduleDayOfWeek), workWeek);
			this.MultiOwner = (bool)JanusLayoutReader.GetPropertyValue(layoutReader, "MultiOwner", typeof(bool), false);
			this.timeHintOnAppointments = (TimeHintOnAppointments)JanusLayoutReader.GetPropertyValue(layoutReader, "TimeHintOnAppointments", typeof(TimeHintOnAppointments), TimeHintOnAppointments.Automatic);
			this.FirstVisibleTime = (TimeSpan)JanusLayoutReader.GetPropertyValue(layoutReader, "FirstVisibleTime", typeof(TimeSpan), new TimeSpan(8, 0, 0));
			this.visibleHours = (int)JanusLayoutReader.GetPropertyValue(layoutReader, "VisibleHours", typeof(int), 24);
			this.visibleMinutes = (int)JanusLayoutReader.GetPropertyValue(layoutReader, "VisibleMinutes", typeof(int), 0);
			// Date is assigned last, through its property, so its setter runs after every other
			// setting, including MinDate and MaxDate, is in place. It falls back to today's date
			// when the layout has no Date entry.
			Date = (DateTime)JanusLayoutReader.GetPropertyValue(layoutReader, "Date", typeof(DateTime), DateTime.Today);
		}
		
		/// <summary>
		/// Keeps layouts small by writing a key only when its value differs from the
		/// LoadLayoutReader default. For example, Weeks is written only when it isn't 5, and
		/// VisibleHours only when it isn't 24. Reading the layout back then restores the same
		/// state.
		/// </summary>
		private void SaveToWriter(JanusLayoutWriter layoutWriter)
		{
			if (!this.alphaBlendMode) layoutWriter.AddValue("AlphaBlendMode", this.alphaBlendMode);
			if(this.addNewMode != AddNewMode.Automatic) layoutWriter.AddValue("AddNewMode",  this.AddNewMode);
			if(this.stringAlignment != StringAlignment.Center) layoutWriter.AddValue("StringAlignment",  this.stringAlignment);
			if (!this.allowAppointmentAutoSize) layoutWriter.AddValue("AllowAppointmentAutoSize", this.allowAppointmentAutoSize);
			if (!this.allowEdit) layoutWriter.AddValue("AllowAppointmentEdit", this.allowEdit);
			if (this.allowAppointmentDrag != AllowAppointmentDrag.All) layoutWriter.AddValue("AllowAppointmentDrag", this.allowAppointmentDrag);
			if (!this.allowDelete) layoutWriter.AddValue("AllowAppointmentDelete", this.allowDelete);
			if (this.animatedGroupName != string.Empty) layoutWriter.AddValue("AnimatedGroupName", this.animatedGroupName);
			if (this.animated) layoutWriter.AddValue("Animated", this.animated);
			if (!this.applyCurrentThemeOnAppointmentsCheckboxes) layoutWriter.AddValue("ApplyCurrentThemeOnAppointmentCheckboxes", this.applyCurrentThemeOnAppointmentsCheckboxes);
			// Date is the one setting written unconditionally, so a loaded layout always returns
			// to the saved date instead of today's.
			layoutWriter.AddValue("Date", currentDate);
			if (this.currentWeek != -1) layoutWriter.AddValue("CurrentWeek", this.currentWeek);
			if (this.copyAppointmentWhileDragging) layoutWriter.AddValue("CopyAppointmentWhileDragging", this.copyAppointmentWhileDragging);
			if (this.weekStart != ScheduleDayOfWeek.Sunday) layoutWriter.AddValue("WeekStart", this.weekStart);
			if (this.hiddenAppointmentMode != HiddenAppointmentMode.Automatic) layoutWriter.AddValue("HiddenAppointmentMode", this.hiddenAppointmentMode);
			if (this.hideSelection != HideSelection.HideSelection) layoutWriter.AddValue("HideSelection", this.hideSelection);
			if (this.hourEvenOdd != HourEvenOdd.None) layoutWriter.AddValue("HourEvenOdd", this.hourEvenOdd);
			if (this.imageSource != ImageSource.ExternalImageList) layoutWriter.AddValue("ImageSource", this.imageSource);
			if (this.interval != Interval.ThirtyMinutes) layoutWriter.AddValue("Interval", this.interval);
			// MaxDate, MinDate, the work start and end times and FirstVisibleTime use their
			// ShouldSerialize methods, so the decision to write them stays the same as the
			// designer's.
			if (ShouldSerializeMaxDate()) layoutWriter.AddValue("MaxDate",  maxDate);
			if (ShouldSerializeMinDate()) layoutWriter.AddValue("MinDate", minDate);
			if (!this.resizable) layoutWriter.AddValue("Resizable", this.resizable);
			if (this.timeFormat != TimeFormat.TwelveHours) layoutWriter.AddValue("TimeFormat", this.timeFormat);
			if (VerticalScrollBar != VerticalScrollBar.Automatic) layoutWriter.AddValue("VerticalScrollBar", VerticalScrollBar);			
			if (this.weeks != 5) layoutWriter.AddValue("Weeks", this.weeks);	
			if (ShouldSerializeWorkEndTime()) layoutWriter.AddValue("WorkEndTime", this.workingHourEnd);
			if (ShouldSerializeWorkStartTime()) layoutWriter.AddValue("WorkStartTime", this.workingHourStart);
			if (this.highlightWorkTime) layoutWriter.AddValue("HighlightWorkTime", this.highlightWorkTime);
			if (this.highlightCurrentTime != TriState.Empty) layoutWriter.AddValue("HighlightCurrentTime", this.highlightCurrentTime);
			// Rebuilds the same Monday to Friday default that LoadLayoutReader uses, so
			// WorkingDays is stored only when the set of days has been changed.
			ScheduleDayOfWeek days = ScheduleDayOfWeek.Monday | ScheduleDayOfWeek.Tuesday | ScheduleDayOfWeek.Wednesday | ScheduleDayOfWeek.Thursday | ScheduleDayOfWeek.Friday;
			if (this.workWeek != days) layoutWriter.AddValue("WorkingDays", this.workWeek);
			if (this.timeHintOnAppointments != TimeHintOnAppointments.Automatic) layoutWriter.AddValue("TimeHintOnAppointments", this.timeHintOnAppointments);
			if (ShouldSerializeFirstVisibleTime()) layoutWriter.AddValue("FirstVisibleTime", this.firstVisibleTime);
			if (this.visibleMinutes != 0) layoutWriter.AddValue("VisibleMinutes", this.visibleMinutes);
			if (this.visibleHours != 24) layoutWriter.AddValue("VisibleHours", this.visibleHours);
			if (this.currentPanel != -1) layoutWriter.AddValue("CurrentPanel", this.currentPanel);
		}

		#endregion 
		
		#region Properties		

        /// <summary>
        /// Gets or sets the current layout of the control.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        [DefaultValue(null)]
        public ScheduleLayout CurrentLayout
        {
            get
            {
                return this.currentLayout;
            }
            set
            {
                // A layout can become current only if it already belongs to this schedule. A null
                // value is allowed and means "no layout".
                if(value != null && value.Owner != this) throw new InvalidOperationException("Cannot set the CurrentLayout to a layout which is not a child of the schedule.");
                // A layout without data is rejected before any state changes, because applying it
                // would not reflect the persistence settings the message describes.
                if(value != null && !value.HasData)
                    throw new InvalidOperationException("The Layout being assigned has no data. This may cause unexpected results, because layout persistence settings works differently " +
                        "on layouts and on the control itself; i.e. setting the LayoutPersistenceSettings on the control has no effect while loading a layout;" +
                        "the reverse applies as well: setting the persistence settings on a layout has effect only if the layout is stored and loaded by its parent control. " +
                        "It is recommended that you do not change the persistence settings on layouts and instead set the persistence settings on the control itself," +
                        " and then call SaveLayout and LoadLayout, which use the persistence settings set on the control itself.");
                // Assigning the layout that is already current does nothing: no events are raised
                // and the layout is not reapplied.
                if(this.currentLayout != value)
                {
                    // These flags are raised before the cancelable event runs. If a handler sets
                    // Cancel, the method returns with the old layout still current and the flags
                    // left as set.
                    this.isLayoutChanging = true;
                    this.changingLayout = true;
                    this.collectionChanging = true;
                    CancelEventArgs e = new CancelEventArgs(false);
                    this.OnCurrentLayoutChanging(e);
                    if(e.Cancel) return;                
                    // The outgoing layout is detached by clearing its Owner and its secondary flag
                    // before the new layout takes ownership.
                    if(this.currentLayout != null)
                    {
                        this.currentLayout.Owner = null;
                        this.currentLayout.isSecondary = false;
                    }
                    this.currentLayout = value;
                    if(this.currentLayout != null)
                    {
                        this.currentLayout.Owner = this;
                    }
					// While the control is loading its layout, the new layout is recorded but not
					// applied; the method returns here.
					if(this.loadingLayout) return;
                    this.ApplyLayout();                    
                }
            }
        }

		/// <summary>
		/// Applies the current layout in full. It records the layout in lastLayout, expands it with
		/// GetFullLayout, and raises CurrentLayoutChanged on both paths.
		/// </summary>
		private void ApplyLayout()
		{
            this.lastLayout = this.currentLayout;
                
            ScheduleLayout layoutToApply = null;
            if(this.currentLayout != null)
                layoutToApply = this.currentLayout.GetFullLayout();
            // With no layout, or one whose string is empty, the control is reset: an empty reader
            // with PersistenceMode.None restores defaults, and the data connection is cleared.
            if(layoutToApply == null || layoutToApply.LayoutString == string.Empty)
            {
                this.Layout(new JanusLayoutReader(), PersistenceMode.None);
                this.SetDataConnection(null, new BindingMemberInfo(""), true);
            }
            else
            {
                // Only the control's own section, stored under DesignTimeStandardLayoutKey, is
                // deserialized into the control. If that section is missing, the settings are left
                // as they are, but the data is still rebound.
                JanusLayoutReader layoutReader = JanusLayoutReader.FromLayout(layoutToApply);
                Janus.Windows.Common.Layouts.PropertyValue schedulerPropertyValue = layoutReader[DesignTimeStandardLayoutKey];
                if (schedulerPropertyValue != null) schedulerPropertyValue.DeserializeObject(this);
                // The data source and data member come from the layout being applied, not from the
                // control's current binding.
                this.SetDataConnection(this.currentLayout.DataSource, new BindingMemberInfo(this.currentLayout.DataMember), true);
                //call LayoutLoad if the control is not in the process of loading itself                
                if(!this.loadingLayout) this.OnLayoutLoad(EventArgs.Empty);
            }
            this.OnCurrentLayoutChanged(EventArgs.Empty);
		}
        
        /// <summary>
        /// Loads the specified <see cref="ScheduleLayout"/>.
        /// </summary>
        /// <param name="layout">The layout to load.</param>
        public void LoadLayout(ScheduleLayout layout)
        {
            // Both a null layout and a layout with an empty string are rejected with
            // ArgumentNullException.
            if(layout == null || layout.LayoutString == string.Empty)
                throw new ArgumentNullException();
            if(!layout.HasData)
                throw new InvalidOperationException("The Layout being assigned has no data. This may cause unexpected results, because layout persistence settings works differently " +
                    "on layouts and on the control itself; i.e. setting the LayoutPersistenceSettings on the control has no effect while loading a layout;" +
                    "the reverse applies as well: setting the persistence settings on a layout has effect only if the layout is stored and loaded by its parent control. " +
                    "It is recommended that you do not change the persistence settings on layouts and instead set the persistence settings on the control itself," +
                    " and then call SaveLayout and LoadLayout, which use the persistence settings set on the control itself.");            

            // The layout is expanded with GetFullLayout before its string is parsed, matching what
            // ApplyLayout does.
            layout = layout.GetFullLayout();
            
            JanusLayoutReader layoutReader = JanusLayoutReader.FromLayout(layout);
			Janus.Windows.Common.Layouts.PropertyValue schedulerPropertyValue = layoutReader[Schedule.DesignTimeStandardLayoutKey];
			if (schedulerPropertyValue != null) 
			{
				// Only the categories selected by the layout's own PersistenceMode are restored.
				// Unlike ApplyLayout, it then reconnects to the control's existing dataSource and
				// dataMember, not to the layout's.
				this.Layout(schedulerPropertyValue.GetLayoutReader(), layout.PersistenceMode);
				this.SetDataConnection(this.dataSource, this.dataMember, true);
			}           
        }

        /// <summary>
        /// Gets or sets the layout data that is used to persist the user settings applied at run time.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        [Localizable(true)]
        public string LayoutData
        {
            get
            {
                // When a layout is current, the getter tells that layout to Update itself and
                // returns an empty string instead of serialized data.
                if(this.currentLayout != null)
                {
                    currentLayout.Update();
                    return string.Empty;
                }
                else
                    return SaveLayoutAsStringInternal(PersistenceMode.Fields | PersistenceMode.FormatConditions | PersistenceMode.StoredFilters | PersistenceMode.FilterCondition | PersistenceMode.InternalImageList | PersistenceMode.Dates);
            }
            set
            {
                if(value != null && value != string.Empty)
                {
                    // Any failure while parsing the string or applying its schedule section is
                    // rethrown as ArgumentException with the original exception as the inner
                    // exception. A missing section shows up here as a failure too.
                    try
                    {
                        JanusLayoutReader rootLayoutReader = JanusLayoutReader.FromString(value);
                        Janus.Windows.Common.Layouts.PropertyValue schedulerPropertyValue = rootLayoutReader[DesignTimeStandardLayoutKey];
                        // The string is applied with the same six categories the getter uses, so a
                        // value read from LayoutData can be assigned back.
                        this.Layout(schedulerPropertyValue.GetLayoutReader(), PersistenceMode.Fields | PersistenceMode.FormatConditions | PersistenceMode.StoredFilters | PersistenceMode.FilterCondition | PersistenceMode.InternalImageList | PersistenceMode.Dates);
                    }
                    catch(Exception ex)
                    {
                        throw new ArgumentException("Invalid layout data.", "value", ex);
                    }
                }
                else
                {
                    // A null or empty string resets the control to defaults through an empty
                    // reader with PersistenceMode.None.
                    this.Layout(new JanusLayoutReader(), PersistenceMode.None);                    
                }
            }
        }
        
        /// <summary>
        /// Design-time-only property used for serialization of the root schedule layout, 
        /// which contains all the initial data of the control.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        [Browsable(false)]
        public ScheduleLayout DesignTimeLayout
        {
            get
            {
				try
				{
					// A root layout is built only when ShouldSerializeDesignTimeLayout reports
					// content that the current layout would not persist; otherwise the getter
					// returns null.
					if (ShouldSerializeDesignTimeLayout())
					{
						ScheduleLayout root = new ScheduleLayout();
						root.PersistenceMode = PersistenceMode.Fields | PersistenceMode.FormatConditions | PersistenceMode.StoredFilters | PersistenceMode.FilterCondition | PersistenceMode.InternalImageList | PersistenceMode.Dates;
						JanusLayoutWriter schedulerLayoutWriter = new JanusLayoutWriter();
						// The control writes itself into a fresh writer, and the result is stored
						// in the new root under DesignTimeStandardLayoutKey together with the
						// current data binding.
						this.Layout(schedulerLayoutWriter, root.PersistenceMode);
						JanusLayoutWriter.StoreInLayout(DesignTimeStandardLayoutKey, schedulerLayoutWriter, root);
						root.DataMember = DataMember;
						root.DataSource = DataSource;
						return root;
					}
					else
					{
						return null;
					}
				}
				catch
				{
					return null;
				}
            }
            set
            {
				// The incoming layout is given the same six persistence categories the getter uses
				// before it is loaded. A null value goes through to LoadLayout, which throws
				// ArgumentNullException.
				if(value != null) value.PersistenceMode = PersistenceMode.Fields | PersistenceMode.FormatConditions | PersistenceMode.StoredFilters | PersistenceMode.FilterCondition | PersistenceMode.InternalImageList | PersistenceMode.Dates;
				LoadLayout(value);
            }
        }
		
		/// <summary>
		/// Gets a <see cref="ScheduleLayout"/> stored in <see cref="Layouts"/>, 
		/// in the <see cref="ScheduleLayoutCollection"/> recursively.
		/// </summary>
		/// <param name="key">The Key of <see cref="ScheduleLayout"/>.</param>
		/// <returns>Returns null, if no layout matching the specified <paramref name="key"/> was found.</returns>
		public ScheduleLayout FindLayout(string key)
		{
			return FindLayout(Layouts, key);
		}

		/// <summary>
		/// Depth-first search: each layout is checked before its ChildLayouts, and the whole
		/// subtree of an earlier sibling is searched before the next sibling. Keys are compared
		/// ignoring case with the invariant culture, so "Weekly" matches "weekly". The first match
		/// wins.
		/// </summary>
		private ScheduleLayout FindLayout(ScheduleLayoutCollection layouts, string key)
		{
			foreach (ScheduleLayout layout in layouts)
			{
				if (string.Compare(layout.Key, key, true, CultureInfo.InvariantCulture) == 0)
					return layout;
				ScheduleLayout foundLayout = FindLayout(layout.ChildLayouts, key);
				if(foundLayout != null) return foundLayout;
			}
			// Reached when neither this collection nor any nested collection holds the key; an
			// empty collection returns null at once.
			return null;
		}
		
        /// <summary>
        /// Gets a collection of the schedule layouts managed by the control.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [Browsable(false)]
        public ScheduleLayoutCollection Layouts
        {
            get
            {
                return layouts;
            }
        }

        /// <summary>
        /// This method supports the .NET Framework infrastructure and is not intended to be used directly from your code.
        /// </summary>
        public bool ShouldSerializeDesignTimeLayout()
        {
			// Each check below returns true when the control holds that kind of content and either
			// no layout is current or the current layout's PersistenceMode leaves that category
			// out. In that case the content would otherwise not be saved anywhere.
			if(this.fields.Count > 0) 
			{ 
				if (this.currentLayout == null || (this.currentLayout.PersistenceMode & PersistenceMode.Fields) == PersistenceMode.None)
					return true;
			}
			
			if(this.formatConditions.Count > 0) 
			{ 
				if (this.currentLayout == null || (this.currentLayout.PersistenceMode & PersistenceMode.FormatConditions) == PersistenceMode.None)
					return true;
			}
			
			if(this.storedFilters.Count > 0) 				
			{ 
				if (this.currentLayout == null || (this.currentLayout.PersistenceMode & PersistenceMode.StoredFilters) == PersistenceMode.None)
					return true;
			}
			
			if(this.filterCondition != null) 				
			{ 
				if (this.currentLayout == null || (this.currentLayout.PersistenceMode & PersistenceMode.FilterCondition) == PersistenceMode.None)
					return true;
			}
			
			if(this.internalImageList != null && this.internalImageList.Images.Count > 0) 
			{ 
				if (this.currentLayout == null || (this.currentLayout.PersistenceMode & PersistenceMode.InternalImageList) == PersistenceMode.None)
					return true;
			}
			// The working-hours schema has no PersistenceMode flag of its own checked here, so it
			// forces serialization only when no layout is current.
			if (this.workingHoursSchema.Exceptions.Count > 0 || this.workingHoursSchema.WorkingHoursRange.Count > 0)
			{
				if (currentLayout == null)
					return true;
			}
            return false;
        }
        
        #region Layout Methods
        /// <summary>
        /// Persists the control's layout.
        /// </summary>
        /// <returns>Returns the <see cref="ScheduleLayout"/> that holds information about the current settings of the control, if such an entry does not exist a new <see cref="ScheduleLayout"/> is created.</returns>
		public ScheduleLayout GetLayout()
        {
            // The public overload captures every category through PersistenceMode.All.
            return GetLayout(PersistenceMode.All);
        }
        
        /// <summary>
        /// Builds a new, unowned ScheduleLayout with the given mode. It writes the control's
        /// settings into it under DesignTimeStandardLayoutKey and copies the current DataMember and
        /// DataSource. The control's state is not changed.
        /// </summary>
        internal ScheduleLayout GetLayout(PersistenceMode persistenceSettings)
        {
            ScheduleLayout root = new ScheduleLayout();
            root.PersistenceMode = persistenceSettings;
            JanusLayoutWriter schedulerLayoutWriter = new JanusLayoutWriter();
            this.Layout(schedulerLayoutWriter, root.PersistenceMode);
            JanusLayoutWriter.StoreInLayout(Schedule.DesignTimeStandardLayoutKey, schedulerLayoutWriter, root);
            root.DataMember = DataMember;
            root.DataSource = DataSource;
            return root;        
        }
		#endregion
    
        #endregion
    }//~Schedule
    #endregion
}
