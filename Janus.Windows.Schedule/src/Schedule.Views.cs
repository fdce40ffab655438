/*
 * Adapts the Schedule control to the shared control and field-owner interfaces, switches between
 * the day, work-week, week and month layouts, and places timed appointments into side-by-side slot
 * columns. Explicit interface members mostly forward to the control's own methods, and the ones
 * that do not apply return false or throw NotSupportedException. Setting Date or View sets
 * appointmentsLayoutDirty and invalidates the control, and EnsureViewType then rebuilds the
 * per-column slot arrays through DrawViewableAppointments and CanOccupie before sizing each
 * renderer. Handlers wired to child controls re-raise mouse, drag and key events on the schedule,
 * with coordinates taken again from the cursor.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.Drawing;
using System.Drawing.Design;
using System.Drawing.Drawing2D;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Reflection;
using System.Resources;
using System.Timers;
using System.IO;
using Janus.Windows.Common;
using Janus.Windows.Schedule.Design;
using Janus.Windows.Common.Layouts;
using System.Xml;
namespace Janus.Windows.Schedule
{
	#region Schedule class
	public partial class Schedule : ScrollableBase, IScheduleControl, IScheduleActiveControl, IScheduleActiveControlHost, IJanusXmlLayoutsSupport, ISupportInitialize, IJanusControl, IJanusFieldOwner, IScheduleActiveControlClientHost, ITextBoxOwner
	{
		#region IJanusControl Members

		#region GetLayout

		IJanusLayout IJanusControl.GetLayout()
		{
			return this.GetLayout();
		}
		#endregion

		#region GetVersionString

		/// <summary>
		/// Reports the version of the assembly that holds Schedule, not of the assembly of the
		/// caller.
		/// </summary>
		string IJanusControl.GetVersionString()
		{
			return Schedule.GetScheduleVersionString();
		}
		#endregion

		#region ImageList

		ImageList IJanusControl.ImageList
		{
			get { return this.GetImageList(); }
		}
		#endregion

		#region LargeImageList

		/// <summary>
		/// No large image list is exposed, so callers always get null here.
		/// </summary>
		ImageList IJanusControl.LargeImageList
		{
			get { return null; }
		}
		#endregion

		#region Layouts

		/// <summary>
		/// Returns the internal layouts list itself, so callers that change this IList change the
		/// control's layouts.
		/// </summary>
		IList IJanusControl.Layouts
		{
			get { return this.layouts; }
		}
		#endregion

		#region LoadJanusLayout

		void IJanusControl.LoadJanusLayout(IJanusLayout layout)
		{
			// Any other layout type, and null, is rejected before the cast.
			if (!(layout is ScheduleLayout))
				throw new InvalidOperationException();
			this.LoadLayout((ScheduleLayout)layout);
		}
		#endregion

		#region LoadLayout

		void IJanusControl.LoadLayout(System.IO.Stream stream)
		{
			this.LoadLayoutFile(stream);
		}
		#endregion

		#region LoadItems

		void IJanusControl.LoadItems(System.IO.Stream stream)
		{
			this.LoadAppointments(stream);
		}

		/// <summary>
		/// overWriteFields is passed through unchanged to LoadAppointments.
		/// </summary>
		void IJanusControl.LoadItems(System.IO.Stream stream, bool overWriteFields)
		{
			this.LoadAppointments(stream, overWriteFields);
		}
		#endregion

		#region SaveLayout

		void IJanusControl.SaveLayout(System.IO.Stream stream)
		{
			this.SaveLayoutFile(stream);
		}
		#endregion

		#region SaveItems

		void IJanusControl.SaveItems(System.IO.Stream stream)
		{
			this.SaveAppointments(stream);
		}
		#endregion

		#region WatermarkImage

		IJanusWatermarkImage IJanusControl.WatermarkImage
		{
			get { return this.WatermarkImage; }
		}
		#endregion
		#region Supports

		/// <summary>
		/// Eight features report true and every other value of ControlSupportedFeature reports
		/// false.
		/// </summary>
		bool IJanusControl.Supports(ControlSupportedFeature feature)
		{
			switch (feature)
			{
				case ControlSupportedFeature.NativeFormatting:
					return true;
				case ControlSupportedFeature.NativeLayoutPersistence:
					return true;
				case ControlSupportedFeature.NativeItemsPersistence:
					return true;
				case ControlSupportedFeature.ColumnAutoResize:
					return true;
				case ControlSupportedFeature.SortOnGroups:
					return true;
				case ControlSupportedFeature.GridEXVisualStyle:
					return true;
				case ControlSupportedFeature.RowSelectorAsComboBox:
					return true;
				case ControlSupportedFeature.RowSelectorAsCheckBox:
					return true;
				default:
					return false;
			}
		}
		#endregion
		#region CreateLayoutFromStream

		/// <summary>
		/// Builds the layout object only and does not apply it to this control.
		/// </summary>
		IJanusLayout IJanusControl.CreateLayoutFromStream(Stream stream)
		{
			return ScheduleLayout.FromStream(stream);
		}
		#endregion
		#region CreateLayoutFromXMLReader

		IJanusLayout IJanusControl.CreateLayoutFromXMLReader(System.Xml.XmlReader xmlReader)
		{
			return ScheduleLayout.FromXMLReader(xmlReader);
		}
		#endregion
		#region CreateLayoutFromXMLString

		IJanusLayout IJanusControl.CreateLayoutFromXMLString(string xmlString)
		{
			return ScheduleLayout.FromXMLString(xmlString);
		}
		#endregion

		#region PredefinedFormatStyles

		/// <summary>
		/// Callers get the PredefinedStyle type itself, not an instance or a list of its values.
		/// </summary>
		System.Type IJanusControl.PredefinedFormatStyles
		{
			get { return typeof(PredefinedStyle); }
		}
		#endregion

		#endregion
		#region Fields

		#region Supports

		/// <summary>
		/// Only filtering, formatting, stored filters and format styles are supported, matching the
		/// members below that throw NotSupportedException for groups, sort keys, totals and
		/// children.
		/// </summary>
		bool IJanusFieldOwner.Supports(FieldOwnerSupportedFeature feature)
		{
			switch (feature)
			{
				case FieldOwnerSupportedFeature.Filtering:
					return true;
				case FieldOwnerSupportedFeature.Formatting:
					return true;
				case FieldOwnerSupportedFeature.StoredFilters:
					return true;
				case FieldOwnerSupportedFeature.FormatStyles:
					return true;
				default:
					return false;
			}
		}
		#endregion

		#region Owner

		IJanusControl IJanusFieldOwner.Owner
		{
			get { return this; }
		}
		#endregion

		#region Fields

		IList IJanusFieldOwner.Fields
		{
			get { return this.fields; }
		}
		#endregion

		#region FilterCondition

		/// <summary>
		/// The getter uses 'as', so a filter that is not an IJanusFilterCondition reads back as
		/// null. The setter casts, so a non-null value that is not an IFilterCondition throws
		/// InvalidCastException.
		/// </summary>
		IJanusFilterCondition IJanusFieldOwner.FilterCondition
		{
			get { return this.filterCondition as IJanusFilterCondition; }

			set { this.FilterCondition = (IFilterCondition)value; }
		}
		#endregion

		#region FormatConditions

		IList IJanusFieldOwner.FormatConditions
		{
			get { return this.formatConditions; }
		}
		#endregion

		#region GroupHeaderTotals

		IList IJanusFieldOwner.GroupHeaderTotals
		{
			get { throw new NotSupportedException(); }
		}
		#endregion

		#region Groups

		IList IJanusFieldOwner.Groups
		{
			get { throw new NotSupportedException(); }
		}
		#endregion

		#region SortKeys

		IList IJanusFieldOwner.SortKeys
		{
			get { throw new NotSupportedException(); }
		}
		#endregion

		#region StoredFilterConditions

		IList IJanusFieldOwner.StoredFilterConditions
		{
			get { return this.storedFilters; }
		}
		#endregion

		#region HasChildren

		/// <summary>
		/// The schedule has no child field owners, so Children below is never meant to be read.
		/// </summary>
		bool IJanusFieldOwner.HasChildren
		{
			get { return false; }
		}
		#endregion

		#region Children

		IList IJanusFieldOwner.Children
		{
			get { throw new NotSupportedException(); }
		}
		#endregion
		#endregion

		#region Schedule class
		/// <summary>
		/// Reads the Version of the assembly that defines Schedule and formats it with
		/// Version.ToString.
		/// </summary>
		public static string GetScheduleVersionString()
		{
			return typeof(Schedule).Assembly.GetName().Version.ToString();
		}

		/// <summary>
		/// Client X of the right edge, used to right-align the date label and as the limit for
		/// hidden-appointment checks.
		/// </summary>
		private int GetViewWidth()
		{
			return ClientRectangle.Width + ClientRectangle.Left;
		}

		/// <summary>
		/// Client Y of the bottom edge. EnsureViewType counts an appointment as hidden below the
		/// view when its layoutRow is at or past this value.
		/// </summary>
		private int GetViewHeight()
		{
			return ClientRectangle.Height + ClientRectangle.Top;
		}

		private void DrawDateLabel()
		{
			DateTime date;

			// Whole weeks scrolled past the firstVisibleRow origin, in days. AddDays throws when the result
			// falls outside the DateTime range, and then the label falls back to currentDate.
			int i = (base.verticalScroll.Value - firstVisibleRow) * 7;
			try
			{
				date = currentDate.AddDays(i);
			}
			catch
			{
				date = currentDate;
			}

			// The label button is created only once, at the cursor's Y and 5 px in from the right
			// edge. Later calls only change its date and repaint it, so it stays where it first
			// appeared.
			if (hiddenAppointmentsWindow == null)
			{
				hiddenAppointmentsWindow = new HiddenAppointmentsButton(this, date, -1, HiddenAppointmentMode.Manual);
				Point p = Cursor.Position;
				Graphics g = base.CreateGraphics();
				p = PointToClient(p);

				// The size comes from the short date text in the control's font, plus 2 px each
				// way for the border.
				Size size = g.MeasureString(date.ToShortDateString(), Font, 0).ToSize();
				size.Width += 2;
				size.Height += 2;

				Rectangle rect = new Rectangle(GetViewWidth() - size.Width - 5, p.Y, size.Width, size.Height);
				hiddenAppointmentsWindow.Bounds = rect;
				hiddenAppointmentsWindow.SetActive(true);
				g.Dispose();
				g = null;
				base.Controls.Add(hiddenAppointmentsWindow);
			}
			else
			{
				hiddenAppointmentsWindow.date = date;
				hiddenAppointmentsWindow.Invalidate();
			}
		}

		[Browsable(false)]
		public int MinuteInterval
		{
			get { return minuteInterval; }
		}
		/// <summary>
		/// Releases appointmentEditor and the header handlers before calling base.Dispose, and
		/// clears the component's event handler list last, so no handler runs on a half-disposed
		/// control.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (appointmentEditor != null)
			{
				appointmentEditor.Dispose();
				appointmentEditor = null;
			}
			if (yv != null)
			{
				yv.Stop();
				yv.Dispose();
				yv = null;
			}
			if (headerControl != null && !headerControl.IsDisposed)
				AddMouseClickeventHandler(headerControl, true);
			if (xw != null)
			{
				try
				{
					xw.Enabled = false;
					xw.Tick -= new EventHandler(EventHandlerTimerTick);
					xw.Dispose();
					xw = null;
				}
				catch
				{
				}
			}
			if (disposing)
			{
				if (xv != null)
					xv.Dispose();
			}
			base.Events.Dispose();
			base.Dispose(disposing);
		}

		/// <summary>
		/// Rebuilds visibleOwners in the order of owners and keeps only those whose Visible is
		/// true. It is recreated each time, never updated in place.
		/// </summary>
		void CreateOwnersArray()
		{
			visibleOwners = new ArrayList();
			foreach (ScheduleAppointmentOwner o in owners)
			{
				if (o.Visible)
					visibleOwners.Add(o);
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content), Browsable(false)]
		public ScheduleAppointmentOwnerCollection Owners
		{
			get { return owners; }
		}
		#endregion

		#region Calendar properties

		[Browsable(false)]
		public ScheduleAppointmentCollection Appointments
		{
			get
			{
				return appointments;
			}
		}

		[Browsable(false)]
		public RecurrenceAppointmentCollection RecurrenceAppointments
		{
			get
			{
				return recurrenceAppointments;
			}
		}

		[
		Description("Represents the first visible date in the control"),
		LocalizableAttribute(true),
		Category("Dates/Times")
		]
		public DateTime Date
		{
			// The stored value is always a date with no time part, as adjusted by GetCurrentDate.
			get { return currentDate; }

			set
			{
				// Only the date part is compared, so setting another time on the same day does
				// nothing.
				if (currentDate != value.Date)
				{
					if (!CanChangeView())
						return;

					// The pending pressedRenderer is released before the date changes.
					if (pressedRenderer != null)
					{
						pressedRenderer.StopToolTip();
						pressedRenderer = null;
					}

					DateTime oldValue = currentDate;
					currentDate = value.Date;
					// GetCurrentDate may move the requested date. The week shift below uses this
					// adjusted value, not the caller's.
					currentDate = GetCurrentDate(currentDate);

					// The day layout refreshes the dates collection, work week recomputes its
					// visible dates, and week and month scroll by whole weeks.
					if (View == ScheduleView.DayView)
					{
						dates._updateResult();
					}
					else if (View == ScheduleView.WorkWeek)
					{
						UpdateVisibleDates();
					}
					else
					{
						// Number of whole weeks between the old and new date, truncated toward
						// zero: 15 days forward gives 2, 10 days back gives -1. firstVisibleRow and the scroll
						// value move by the same amount, so the week that DrawDateLabel works out
						// is kept.
						int currentViewIndex = (int)((currentDate.Ticks - oldValue.Ticks) / (TimeSpan.TicksPerDay * 7));
						firstVisibleRow += currentViewIndex;
						ScheduleScrollInfo scrollInfo = base.GetScrollInfo();
						scrollInfo.SetValue(scrollInfo.GetValue() + currentViewIndex);
						UpdateVisibleDates();
					}

					// In the day layout the tooltip is left as it is. Every other layout updates
					// it after the date moves.
					if (View != ScheduleView.DayView)
						UpdateToolTip();

					// Makes the next EnsureViewType call rebuild the appointment arrays instead of
					// only re-sorting them.
					appointmentsLayoutDirty = true;
					InvalidateSchedule();
				}
			}
		}

		[
		Category("Dates/Times"), Description("Represents the collection of the dates displayed by this Schedule"),
		Editor(typeof(CollectionEditor), typeof(UITypeEditor)),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content)
		]
		public DateCollection Dates
		{
			get { return dates; }
		}

		#region DayViewHourRanges - event handling

		[
		Description("Represents the collection of ScheduleHourRange object used to format the rows in the Schedule control."),
		Obsolete("This property is obsolete. Use WorkingHourSchema.WorkingHoursRange property instead."),
		Browsable(false)
		]
		public ScheduleHourRangeCollection DayViewHourRanges
		{
			get { return hourRanges; }
		}

		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public WorkingHoursSchema WorkingHourSchema
		{
			get
			{
				return workingHoursSchema;
			}
		}
		#endregion

		#region Property serialization methods

		/// <summary>
		/// Dates are serialized only in the day layout, only when they differ from a fresh default
		/// DateCollection, and never while adf is set.
		/// </summary>
		public bool ShouldSerializeDates()
		{
			if (adf != null)
				return false;
			return (view == ScheduleView.DayView && !this.dates.Equals(new DateCollection(this)));
		}

		/// <summary>
		/// A new default collection replaces the old one, and headerControl is pointed at it so the
		/// header does not keep showing the old dates.
		/// </summary>
		public void ResetDates()
		{
			dates = new DateCollection(this);
			if (headerControl != null)
				headerControl.SetCollection(dates);
			appointmentsLayoutDirty = true;
			InvalidateSchedule();
		}

		/// <summary>
		/// Checks the obsolete hourRanges collection. It serializes only when ranges exist and adf
		/// is not set.
		/// </summary>
		public bool ShouldSerializeDayViewHourRange()
		{
			if (adf != null)
				return false;
			return hourRanges.Count > 0;
		}

		public void ResetDayViewHourRange()
		{
			hourRanges.Clear();
			base.Invalidate();
		}
		#endregion
		#endregion

		#region Events

		void OnMouseDoubleClick(object sender, EventArgs e)
		{
			this.OnDoubleClick(e);
		}

		/// <summary>
		/// Ignored at design time. The child's coordinates are not used: the cursor position is
		/// mapped into this control's client area, so the schedule sees the point relative to
		/// itself.
		/// </summary>
		void OnMouseDown(object sender, MouseEventArgs e)
		{
			if (!DesignMode)
			{
				Point p = Cursor.Position;
				p = PointToClient(p);

				MouseEventArgs args = new MouseEventArgs
					(e.Button, e.Clicks,
					p.X, p.Y,
					e.Delta);


				OnMouseDown(args);
			}
		}

		/// <summary>
		/// Same re-mapping as OnMouseDown but also active at design time. Button, click count and
		/// wheel delta are copied from the child's event.
		/// </summary>
		void OnMouseUp(object sender, MouseEventArgs e)
		{
			Point p = Cursor.Position;
			p = PointToClient(p);


			MouseEventArgs args = new MouseEventArgs
				(e.Button, e.Clicks,
				p.X, p.Y,
				e.Delta);

			this.OnMouseUp(args);
		}

		/// <summary>
		/// Rebuilds the drag arguments with cursor-based client coordinates and keeps the data, key
		/// state and effects, so drops over child controls are hit-tested against the schedule.
		/// </summary>
		void OnDragOver(object sender, DragEventArgs e)
		{
			Point p = Cursor.Position;
			p = PointToClient(p);

			DragEventArgs args = new DragEventArgs
				(e.Data, e.KeyState, p.X, p.Y,
				e.AllowedEffect, e.Effect);
			this.OnDragOver(args);
		}

		void OnDragDrop(object sender, DragEventArgs e)
		{
			Point p = Cursor.Position;
			p = PointToClient(p);

			DragEventArgs args = new DragEventArgs
				(e.Data, e.KeyState, p.X, p.Y,
				e.AllowedEffect, e.Effect);

			this.OnDragDrop(args);
		}

		void OnClick(object sender, EventArgs e)
		{
			this.OnClick(e);
		}

		void OnMouseMove(object sender, MouseEventArgs e)
		{
			Point p = Cursor.Position;
			p = PointToClient(p);

			MouseEventArgs args = new MouseEventArgs
				(e.Button, e.Clicks,
				p.X, p.Y,
				e.Delta);
			this.OnMouseMove(args);
		}

		/// <summary>
		/// Raised only when the cursor is really outside the client area, so moving from a child
		/// control onto the schedule's own surface does not count as leaving.
		/// </summary>
		void OnDragLeave(object sender, EventArgs e)
		{
			Point p = Cursor.Position;
			p = PointToClient(p);

			if (!ClientRectangle.Contains(p))
				this.OnDragLeave(e);
		}

		/// <summary>
		/// Same check as OnDragLeave: leaving a child control while still over the schedule does
		/// not raise MouseLeave.
		/// </summary>
		void OnMouseLeave(object sender, EventArgs e)
		{
			Point p = Cursor.Position;
			p = base.PointToClient(p);

			if (!ClientRectangle.Contains(p))
			{
				this.OnMouseLeave(e);
			}
		}

		void OnKeyPress(object sender, KeyPressEventArgs e)
		{
			this.OnKeyPress(e);
		}

		void OnKeyDown(object sender, KeyEventArgs e)
		{
			this.OnKeyDown(e);
		}

		void OnKeyUp(object sender, KeyEventArgs e)
		{
			this.OnKeyUp(e);
		}

		#endregion

		#region Views

		[
		Category("Appearance"),
		DefaultValue(ScheduleView.DayView),
		Description("Specifies the style used to display dates in a Schedule control.")
		]
		public ScheduleView View
		{

			// Returns previousView, the public value. The view field holds the layout actually
			// used, which is DayView while WorkWeek is shown.
			get { return previousView; }
			set
			{
				// Values outside the ScheduleView enum are rejected before any state changes.
				if (!Enum.IsDefined(typeof(ScheduleView), value))
					throw new InvalidEnumArgumentException();
				if (previousView != value)
				{
					// Set before CanChangeView is asked, so it stays set even when the change is
					// refused.
					hourLayoutInvalid = true;
					if (!CanChangeView())
						return;
					#region -> Clear the viewable appointment arrays
					this.Invalidate(true);
					// Clears the bounds of the day renderers so that no renderer keeps the old
					// layout's position.
					foreach (AppointmentRenderer ua in dayItems)
					{
						ua.Bounds = Rectangle.Empty;
					}
					#endregion
					DateTime dt;
					#region -> Store the DayStart, DayEnd
					// This branch runs when the current layout is the day layout. headerControl
					// belongs to the day layout, so it is detached from the click handlers and
					// disposed.
					if (view == ScheduleView.DayView)
					{
						#region -> Helper
						if (headerControl != null)
						{
							AddMouseClickeventHandler(headerControl, true);
							headerControl.Dispose();
							headerControl = null;

							Controls.Remove(headerControl);
							AdjustHelperControlsMargin();
						}
						#endregion
						#region -> Actual code

						// Appointments are re-sorted for the target layout before the selected
						// range is taken from selectionRange.
						AppointmentDateComparer comparer = new AppointmentDateComparer();
						appointments.items.Sort(comparer);
						dt = selectionRange.Start;
						DateTime startdate = dt.Date;

						selectionStart = startdate;
						caretDate = startdate;

						// Going to week or month widens the selection to whole days. For example,
						// Mon 9:00 to Mon 9:30 becomes Mon 00:00 to Tue 00:00, and a selection
						// that already ends at midnight of a later day keeps that end.
						if (value == ScheduleView.WeekView || value == ScheduleView.MonthView)
						{
							dt = this.selectionRange.End;
							if (dt.Date == startdate || dt.TimeOfDay != TimeSpan.Zero)
								this.SetDateRange(new DateRange(startdate, this.selectionRange.End.Date.AddDays(1d)));
							else
								this.SetDateRange(new DateRange(startdate, this.selectionRange.End.Date));
						}
						else
						{
							// Any other target keeps the start time and shrinks the selection to
							// one interval of minuteInterval minutes from it.
							selectionStart = selectionStart.Add(this.selectionRange.Start.TimeOfDay);
							caretDate = selectionStart;
							// In the day layout the selection covers exactly one interval of minuteInterval
							// minutes.
							this.SetDateRange(new DateRange(startdate, startdate.AddMinutes(minuteInterval)));
						}

						#endregion
					}
					#endregion
					#region -> Store the HourStart, HourEnd
					else
					{
						// Keeps the first date within the minDate to maxDate dates before the range is
						// rebuilt.
						if (currentDate < minDate.Date)
							this.currentDate = this.minDate.Date;

						if (currentDate > maxDate.Date)
							this.currentDate = this.maxDate.Date;

						// Leaving a week or month layout: appointments are re-sorted with the time
						// comparer here, whereas the date comparer is used when leaving the day
						// layout.
						AppointmentTimeComparer comparer = new AppointmentTimeComparer();
						appointments.items.Sort(comparer);

						dt = selectionRange.Start;
						DateTime dt2 = dt.Date;

						// Entering the day layout puts the selection and caret at workingHourStart
						// on the selected day, covering one interval.
						if (value == ScheduleView.DayView)
						{
							dt2 = dt2.Add(workingHourStart);
							selectionStart = dt2;
							caretDate = dt2;
							this.SetDateRange(new DateRange(dt2, dt2.AddMinutes(this.minuteInterval)));
						}
						else
						{
							// Any other target starts at midnight of the selected day and keeps
							// the previous end of the selection.
							selectionStart = dt2;
							caretDate = dt2;
							this.SetDateRange(new DateRange(dt2, this.selectionRange.End));
						}
					}
					#endregion
					// Runs after the selection is rebuilt and before view changes, so the time
					// ranges are built from the new selection.
					BuildTimeRangeList();
					if (value == ScheduleView.DayView || value == ScheduleView.WeekView)
						this.dates._updateResult();

					#region -> Set the workWeek property
					// WorkWeek is laid out as a day view. previousView keeps WorkWeek as the public value,
					// while view, which drives the layout, becomes DayView.
					if (value == ScheduleView.WorkWeek)
					{
						this.datesChanged = true;
						value = ScheduleView.DayView;
						this.previousView = ScheduleView.WorkWeek;
						this.appointmentsLayoutDirty = true;
						filterApplied = true;
						view = value;
						this.SetDate(currentDate);
					}
					else
					{
						this.datesChanged = false;
						this.previousView = value;
					}
					#endregion
					// For WorkWeek, value was changed to DayView above, so view always ends up
					// holding the layout that is drawn.
					view = value;
					EventArgs e = new EventArgs();
					appointmentsLayoutDirty = true;
					CalculateLayout();
					InvalidateSchedule();
					// Week and month recompute visible dates. Only a real DayView, not WorkWeek,
					// refreshes the dates and rebuilds the day area, since SetDate already ran for
					// WorkWeek.
					if (view != ScheduleView.DayView)
					{
						UpdateVisibleDates();
					}
					else if (previousView == ScheduleView.DayView)
					{
						dates._updateResult();
						CreateDayArea();
					}

					// ViewChanged is raised after the layout, dates and repaint request are done,
					// so handlers see the new layout.
					OnViewChanged(e);

					UpdateToolTip();
				}
			}
		}

		#region Refresh items
		/// <summary>
		///Invalidates the control and its child controls using the base method
		///<see cref="Control.Invalidate(bool)"/>.
		/// </summary>
		internal void InvalidateAll()
		{
			base.Invalidate(true);
		}
		#endregion

		#region -> DrawViewableAppointments method
		/// <summary>
		/// Places one appointment into the slot column sa for the day startDate. It recurses into
		/// later columns, creating them as needed, and sets layoutColumn, layoutRow and
		/// layoutRowCount for EnsureViewType to turn into pixels.
		/// </summary>
		void DrawViewableAppointments(ScheduleAppointment[] sa, ScheduleAppointment appointment, DateTime startDate, DayColumn ownerRect)
		{
			// Both values are for the part of the appointment that falls on startDate and are cut
			// to whole minutes.
			int minutes = (int)appointment.GetStartTimeOfDay(startDate).TotalMinutes;
			int duration = (int)appointment.GetDurationOnDay(startDate).TotalMinutes;

			int position;
			int renderDuration;

			// Slot maths: the count is the ceiling of (minutes % minuteInterval + duration) / minuteInterval, never below
			// one, and the first slot is minutes / minuteInterval. With minuteInterval = 30, minutes = 40 and duration =
			// 75, the first slot is 1 and (10 + 75) / 30 rounds up to 3 slots. CanOccupie repeats
			// this calculation, so the two must stay in step.
			renderDuration = (minutes % minuteInterval + duration) / minuteInterval;
			if ((minutes % minuteInterval + duration) % minuteInterval != 0)
				renderDuration++;

			if (renderDuration == 0)
				renderDuration++;

			position = minutes / minuteInterval;

			// Clamped to the end of the array as in CanOccupie, so an appointment running past the
			// day takes only the slots that exist.
			if (renderDuration + position > sa.Length)
				renderDuration = sa.Length - position;

			int yStartVal = headerHeight;
			if (headerControl != null)
				yStartVal = headerControl.Bottom;

			// Each array in slotColumns is one side-by-side column of slots. If the slots are free here,
			// the appointment takes them. Otherwise it moves to the next column, and a new column
			// of the same length is appended when this was the last one.
			if (CanOccupie(sa, appointment, startDate))
			{
				// Every slot the appointment spans points at it, so CanOccupie on this column sees
				// those slots as taken.
				for (int i = position; i < position + renderDuration; i++)
					sa.SetValue(appointment, i);

				appointment.layoutColumn = slotColumns.IndexOf(sa);
				// Y is the first slot times the row height rowHeight, below the helper control when
				// there is one, and shifted up by the rows scrolled past.
				appointment.layoutRow = (position * rowHeight) + yStartVal - (timeRowScroll.GetTopRow() * rowHeight);
				appointment.layoutRowCount = renderDuration * rowHeight;

				AddViewableAppointment(appointment, startDate, position, renderDuration, ownerRect);
				return;
			}

			int column;

			// The column index is found by reference in slotColumns, so sa must be one of its
			// arrays.
			column = slotColumns.IndexOf(sa);
			if (column == slotColumns.Count - 1)
			{
				ScheduleAppointment[] nextArray = new ScheduleAppointment[sa.Length];

				slotColumns.Add(nextArray);
				DrawViewableAppointments(nextArray, appointment, startDate, ownerRect);
				return;
			}

			// The recursion tries the columns one by one until one is free or a new one is
			// appended, so an appointment never goes into a column to the left of sa.
			sa = (ScheduleAppointment[])slotColumns[column + 1];
			DrawViewableAppointments(sa, appointment, startDate, ownerRect);
		}
		#endregion

		#region -> RecalcTimeRanges method
		/// <summary>
		/// Re-sorts without rebuilding. Outside the day layout only the current dayAppointments
		/// list is sorted; in the day layout every group in dayEntries is sorted by date.
		/// </summary>
		internal void RecalcTimeRanges()
		{
			if (view != ScheduleView.DayView)
			{
				AppointmentTimeComparer comparer = new AppointmentTimeComparer();
				dayAppointments.Sort(comparer);
			}
			else
			{
				foreach (DayAppointments group in dayEntries)
				{
					AppointmentDateComparer comparer = new AppointmentDateComparer();
					group._Apps.Sort(comparer);
				}
			}
		}
		#endregion

		#region EnsureViewType method
		/// <summary>
		/// Rebuilds the timed-area layout for each DayColumn: slot columns, renderer bounds,
		/// hidden-appointment arrows and the time range list. It does nothing before the window
		/// handle exists, and the outer catch swallows any failure, so layoutDirty stays set if a
		/// step throws.
		/// </summary>
		private void EnsureViewType()
		{
			try
			{
				if (!base.Created)
					return;
				// One slot array per column, interval * 24 entries long.
				int renderDuration = (int)interval * 24;
				bool hasBottomHidden = false;
				bool hasTopHidden = false;

				// appointmentsLayoutDirty requests a full rebuild of the active appointment arrays. Otherwise the
				// current lists are only re-sorted.
				if (appointmentsLayoutDirty)
				{
					CleanActiveAppointmentsArray();
					this.appointmentsLayoutDirty = false;
				}
				else
				{
					RecalcTimeRanges();
				}

				try
				{
					// Exceptions while resetting the renderers are swallowed so the layout still
					// runs.
					foreach (AppointmentRenderer ua in dayItems)
					{
						ua.Bounds = Rectangle.Empty;
						ua.InvalidateViewableUpcomingAppointments();
					}
				}
				catch
				{ }

				#region -> Actions

				Rectangle BoundingArea = ClientRectangle;
				BoundingArea.Y += headerHeight;
				BoundingArea.Height -= headerHeight;

				// slotColumns and currentSlots are rebuilt for each day column, so placement in
				// one column never sees another column's slots.
				foreach (DayColumn owner in dayColumns)
				{
					slotColumns = new ArrayList();
					currentSlots = new ScheduleAppointment[renderDuration];

					slotColumns.Add(currentSlots);

					ArrayList localDisplayArray;
					// An owner view takes the list for the column's own owner. Otherwise it takes
					// the list for CurrentOwner, or for the whole date when there is no current
					// owner.
					if (IsOwnerView())
						localDisplayArray = dayEntries[owner.Date, owner.Owner]._Apps;
					else if (CurrentOwner == null)
						localDisplayArray = dayEntries[owner.Date]._Apps;
					else
						localDisplayArray = dayEntries[owner.Date, CurrentOwner]._Apps;
					// Kept in the field so RecalcTimeRanges sorts this same list when the next
					// layout is not dirty.
					dayAppointments = localDisplayArray;

					#region -> Make the appointment ready for drawing
					foreach (ScheduleAppointment a2 in localDisplayArray)
					{
						// When showAllDayArea is set, appointments lasting 24 hours or more are left out of
						// the timed area.
						if (showAllDayArea)
						{
							if (a2.Duration.TotalHours >= 24d)
								continue;
						}
						// Only appointments that start on or before the column date are placed.
						// The slot maths then uses the part that falls on owner.Date.
						if (a2.StartTime.Date <= owner.Date)
						{
							DrawViewableAppointments(currentSlots, a2, owner.Date, owner);
						}
					}
					#endregion
					#region HitTest every owner rectangle
					// Only the renderers for this column's date and owner, matched by reference,
					// are sized here.
					foreach (AppointmentRenderer ua in dayItems)
					{
						if (ua.date != owner.Date || !object.ReferenceEquals(ua.Owner, owner.Owner))
							continue;
						ScheduleAppointment s = ua.Appointment;

						int minutesPerOwner = 0;
						int columnCount = 0;

						int startCol = s.layoutColumn;
						// The appointment widens to the right over every following slot column
						// that is free for its time span. It stops at the first one that is taken.
						for (int i = s.layoutColumn + 1; i < slotColumns.Count; i++)
						{
							if (CanOccupie((ScheduleAppointment[])slotColumns[i], s, owner.Date) == false)
								break;
							else
								startCol = i;
						}

						// Despite their names, minutesPerOwner holds a width in pixels and
						// columnCount an x coordinate. With canvas Left 100 and Width 195, they
						// start at 200 and 95.
						minutesPerOwner = owner.canvas.Width + 5;
						columnCount = owner.canvas.Left - 5;
						// Each slot column gets an equal share of the canvas. With 200 px and 4
						// columns that is 50 px, so an appointment in column 1 spanning to column
						// 2 gets x = 95 + 50 = 145 and width 50 * 2 - 5 = 95.
						int pixelsPerOwner = (minutesPerOwner / slotColumns.Count);
						// Columns are never narrower than 10 px. With 200 px and 30 columns the
						// share becomes 10, and the span is capped at column 20.
						if (pixelsPerOwner < 10)
						{
							if (startCol > (minutesPerOwner / 10))
								startCol = minutesPerOwner / 10;

							pixelsPerOwner = 10;
						}
						minutesPerOwner = (pixelsPerOwner * (startCol - s.layoutColumn + 1)) - 5;
						columnCount += pixelsPerOwner * s.layoutColumn;

						Rectangle rect = new Rectangle(columnCount, s.layoutRow, minutesPerOwner, s.layoutRowCount);
						// HasLeftBound is false when the top of the appointment is above the
						// bottom of the header.
						if (s.layoutRow < headerHeight + ClientRectangle.Top)
							ua.HasLeftBound = false;
						else
							ua.HasLeftBound = true;

						rect = Rectangle.Intersect(BoundingArea, rect);

						// A rectangle that has no height after clipping to the area below the
						// header, or that runs past the right of the column canvas, is hidden.
						if (rect.Height > 0 && rect.Right <= owner.canvas.Right)
							ua.Bounds = rect;
						else
							ua.Bounds = Rectangle.Empty;

						// An appointment with a positive size whose top is at or below the bottom
						// of the view, or whose bottom is within 5 px below the header, marks a
						// hidden appointment below or above the view.
						if (minutesPerOwner > 0 && s.layoutRowCount > 0)
						{
							if (s.layoutRow >= GetViewHeight())
							{
								hasBottomHidden = true;
							}
							else if (s.layoutRow + s.layoutRowCount <= headerHeight + 5 + ClientRectangle.Top)
							{
								hasTopHidden = true;
							}
						}
						// Gives the column the final slot-column count, which is how many
						// appointments sit side by side.
						owner.SetDisplayDepth(slotColumns.Count);
					}
					#endregion
				}

				if (hasTopHidden)
				{
					// The top arrow uses direction 1 and the bottom arrow -1, both 24 px in from
					// dayAreaLeft.
					this.DrawArrows(dates[0], 1, new Rectangle(dayAreaLeft - 24, headerHeight + 2, 20, 8), HiddenAppointmentMode.Manual);
				}

				if (hasBottomHidden)
				{
					this.DrawArrows(dates[0], -1, new Rectangle(dayAreaLeft - 24, GetViewHeight() - 9, 20, 8), HiddenAppointmentMode.Manual);
				}

				// The lines, counts and time ranges are redrawn after every renderer has its
				// bounds, and buttonIndex is reset for the next pass.
				DrawLines();
				DrawAllAppointmentsCount(0);
				BuildTimeRangeList();
				buttonIndex = 0;

				foreach (AppointmentRenderer ua in dayItems)
				{
					// Bounds left of dayAreaLeft - 6 are cleared. Those crossing the bottom are clipped,
					// and AppointmentIsBottom is cleared to mark the cut.
					if (ua.Bounds.Left > dayAreaLeft - 6)
					{
						ua.AppointmentInvalidated();
						if (ua.Bounds.Bottom > BoundingArea.Bottom)
						{
							ua.Bounds.Height = BoundingArea.Bottom - ua.Bounds.Top;
							ua.HasRightBound = false;
						}
						else
						{
							ua.HasRightBound = true;
						}
						ua.Visible = true;
					}
					else
					{
						ua.Bounds = Rectangle.Empty;
					}

					if (ua.Bounds.Right > ClientRectangle.Right)
					{
						ua.Bounds = Rectangle.Empty;
					}
				}
				// slotColumns is only used during this layout and is dropped afterwards.
				slotColumns = null;

				if (headerControl != null)
					headerControl.BringToFront();

				// Reached only when every step above succeeded.
				layoutDirty = false;
				#endregion
			}
			catch { }
		}
		#endregion

		#region -> DrawHiddenAppointmentMode method
		/// <summary>
		///  Draws the arrows of the days that hold hidden appointments.
		/// </summary>
		private void DrawHiddenAppointmentMode()
		{
			// Each column that reports hidden appointments gets a downward arrow 20 x 8 px at its
			// lower-right corner, in the current hiddenAppointmentMode.
			foreach (DayColumn owner in dayColumns)
			{
				if (owner.HasHiddenAppointments())
					this.DrawArrows(owner.Date, -1, new Rectangle(owner.canvas.Right - 21, owner.canvas.Bottom - 9, 20, 8), hiddenAppointmentMode);
			}
			BuildTimeRangeList();
			buttonIndex = 0;
		}
		#endregion

		#region -> AutoResizeViewableAppointments method
		/// <summary>
		/// Moves the y-coordinate down until it no longer hits the bounds of an appointment.
		/// </summary>
		/// <param name="x">X-coordinate</param>
		/// <param name="y">Y-coordinate</param>
		private int AutoResizeTimeLine(int x, int y)
		{
			// Steps down one row plus 4 px at a time until the point no longer falls inside any
			// appointment in monthItems.
			foreach (AppointmentRenderer item in monthItems)
			{
				// After each step the scan starts again over all of monthItems, since the new y
				// may hit an appointment already passed.
				if (item.Bounds.Contains(x, y))
				{
					y += (rowHeight + 4);
					return this.AutoResizeTimeLine(x, y);
				}
			}
			return y;
		}

		/// <summary>
		/// Finds the first visible column on or after date that the appointment still covers and
		/// draws the renderer there. It then recurses with the next renderer from
		/// GetMutableAppointment and the following day, so a multi-day appointment is drawn one day
		/// at a time.
		/// </summary>
		private void AutoResizeTimeLine(AppointmentRenderer appointmentBounds, DateTime date)
		{
			int dayWidth = headerControl.DayWidth;

			int LeftLimit = 0;
			// Starts firstColumn day widths left of dayAreaLeft and grows by one day width for every column
			// passed, so it tracks the x of the current column.
			int totalHeaderWidth = dayAreaLeft - firstColumn * dayWidth;

			ScheduleAppointment appointment = appointmentBounds.Appointment;
			DateTime appEnd = appointment.EndTime;

			bool HeaderDay = false;
			bool HasContinuedCell = false;
			// Example: dayAreaLeft 60, dayWidth 100, firstColumn 2 gives a start x of -140. After
			// two columns the third one starts at 60.
			foreach (DayColumn day in this.dayColumns)
			{
				// Columns whose Owners do not include the appointment's owner are skipped, but x
				// still moves past them.
				if (day.Owners.Contains(appointment.Owner) == false)
				{
					totalHeaderWidth += dayWidth;
					continue;
				}

				DateTime currDate = day.Date;

				//appointment starts in current Day
				if (currDate == appointment.StartTime.Date)
					HeaderDay = true;
				else
					HeaderDay = false;

				// appointment is ending in current day
				if (currDate <= appEnd && currDate.AddDays(1) >= appEnd)
					HasContinuedCell = true;
				else
					HasContinuedCell = false;

				// The appointment must cover this day: the day is on or after date and the
				// appointment ends after midnight of that day.
				if (date <= currDate && appointment.EndTime > currDate)
				{
					LeftLimit += dayWidth;

					// LeftLimit is one day width by now, so this skip only applies when dayWidth
					// is zero or negative.
					if (LeftLimit <= 0)
						continue;

					DrawAppointment(appointmentBounds, LeftLimit, HeaderDay, HasContinuedCell, totalHeaderWidth);

					// The recursion stops at the last entry in dates or on the appointment's end
					// date.
					AppointmentRenderer nextAp = GetMutableAppointment(appointment);
					if (nextAp != null)
						if (day.Date < dates[dates.Count - 1].Date && day.Date < appointment.EndTime.Date)
							AutoResizeTimeLine(nextAp, day.Date.AddDays(1));
					return;
				}
				else
					totalHeaderWidth += dayWidth;
			}
		}
		#endregion

		#region -> CanOccupie method
		/// <summary>
		/// Checks if an element can occupy the slots in the array.
		/// </summary>
		/// <param name="sa"><see cref="Janus.Windows.Schedule.ScheduleAppointment"/> Array</param>
		/// <param name="appointment"><see cref="Janus.Windows.Schedule.ScheduleAppointment"/> to check for</param>
		/// <returns>Whether the <see cref="Janus.Windows.Schedule.ScheduleAppointment"/> can occupy the array slots.</returns>
		internal bool CanOccupie(ScheduleAppointment[] sa, ScheduleAppointment appointment, DateTime date)
		{
			// Same slot maths as DrawViewableAppointments. With minuteInterval 15, minutes 50 and
			// duration 10, position is 3 and (5 + 10) / 15 gives exactly 1 slot.
			int minutes = (int)appointment.GetStartTimeOfDay(date).TotalMinutes;
			int duration = (int)appointment.GetDurationOnDay(date).TotalMinutes;

			int renderDuration;
			int position;

			renderDuration = (minutes % minuteInterval + duration) / minuteInterval;
			if ((minutes % minuteInterval + duration) % minuteInterval != 0)
				renderDuration++;

			if (renderDuration == 0)
				renderDuration++;

			position = minutes / minuteInterval;

			// When position is at or past the end of the array, the clamped count is zero or
			// negative, the loop does nothing and the method returns true.
			if (renderDuration + position > sa.Length)
				renderDuration = sa.Length - position;

			// A single non-null slot in the range means the column is taken at that time.
			for (int i = position; i < position + renderDuration; i++)
			{
				if (sa[i] != null)
					return false;
			}

			return true;
		}
		#endregion

		#region -> DayOfWeek to ScheduleDayOfWeek
		/// <summary>
		/// Every DayOfWeek other than Monday through Saturday, which is only Sunday, maps to
		/// ScheduleDayOfWeek.Sunday.
		/// </summary>
		internal  ScheduleDayOfWeek GetScheduleDayOfWeek(System.DayOfWeek dw)
		{
			switch (dw)
			{
				case DayOfWeek.Monday: return ScheduleDayOfWeek.Monday;
				case DayOfWeek.Tuesday: return ScheduleDayOfWeek.Tuesday;
				case DayOfWeek.Wednesday: return ScheduleDayOfWeek.Wednesday;
				case DayOfWeek.Thursday: return ScheduleDayOfWeek.Thursday;
				case DayOfWeek.Friday: return ScheduleDayOfWeek.Friday;
				case DayOfWeek.Saturday: return ScheduleDayOfWeek.Saturday;
				default: return ScheduleDayOfWeek.Sunday;
			}
		}
		#endregion

		#region DayOfWeek to Int32
		/// <summary>
		/// Numbers the days with Sunday as 1 and Saturday as 7, so Wednesday gives 4.
		/// </summary>
		internal int GetDayOfWeekInt(System.DayOfWeek dw)
		{
			switch (dw)
			{
				case DayOfWeek.Monday: return 2;
				case DayOfWeek.Tuesday: return 3;
				case DayOfWeek.Wednesday: return 4;
				case DayOfWeek.Thursday: return 5;
				case DayOfWeek.Friday: return 6;
				case DayOfWeek.Saturday: return 7;
				default: return 1;
			}
		}
		#endregion

		#region ScheduleDayOfWeek to Int32
		/// <summary>
		/// Same numbering as the DayOfWeek overload, Sunday 1 to Saturday 7. Any value not listed,
		/// including Sunday, falls to 1.
		/// </summary>
		internal int GetDayOfWeekInt(ScheduleDayOfWeek dw)
		{
			switch (dw)
			{
				case ScheduleDayOfWeek.Monday: return 2;
				case ScheduleDayOfWeek.Tuesday: return 3;
				case ScheduleDayOfWeek.Wednesday: return 4;
				case ScheduleDayOfWeek.Thursday: return 5;
				case ScheduleDayOfWeek.Friday: return 6;
				case ScheduleDayOfWeek.Saturday: return 7;
				default: return 1;
			}
		}
		#endregion

		#region -> GetNewY method
		/// <summary>
		/// Same downward search as AutoResizeTimeLine, but against dayItems and testing one pixel below
		/// y.
		/// </summary>
		private int GetNewY(int x, int y)
		{
			// Each hit moves y down by rowHeight + 4 and the scan starts again over all of
			// dayItems.
			foreach (AppointmentRenderer item in dayItems)
			{
				if (item.Bounds.Contains(x, y + 1))
				{
					y += (rowHeight + 4);
					return this.GetNewY(x, y);
				}
			}
			return y;
		}
		#endregion

		#region -> HourEvenOdd property

		[
		Category("Appearance"), DefaultValue(HourEvenOdd.None),
		Description("The mode of the alternating backcolor on day view")
		]
		public HourEvenOdd HourEvenOdd
		{

			get { return hourEvenOdd; }
			set
			{
				// Undefined enum values throw before anything changes, and the control repaints
				// only when the value really changes.
				if (!Enum.IsDefined(typeof(HourEvenOdd), value))
					throw new InvalidEnumArgumentException();
				if (hourEvenOdd != value)
				{
					hourEvenOdd = value;
					this.Invalidate();
				}
			}
		}
		#endregion

		#endregion

		#region CustomDateFormat property
		/// <summary>
		/// Gets the format String for the schedule.
		/// </summary>
		[
		Description("Indicates the custom date-time format string for the header in the Schedule"),
		DefaultValue("")
		]
		public string CustomDateFormat
		{
			get
			{
				return customDateFormat;
			}

			set
			{
				// Repaints through InvalidateSchedule only on a real change. Setting the same
				// string again does nothing.
				if (customDateFormat != value)
				{
					customDateFormat = value;
					this.InvalidateSchedule();
				}
			}
		}
		#endregion
	}
	#endregion
}
