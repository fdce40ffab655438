using System;
using System.Collections;
using System.Drawing;

namespace Janus.Windows.Schedule
{
	/// <summary>
	/// The members the Schedule and its print document call on a day column (DayColumn.State.cs holds its
	/// state): its date, owner, style, bounds, index in its collection, printed page and whether
	/// appointments did not fit in it.
	/// </summary>
	internal partial class DayColumn
	{
		private int page;
		private bool hasMoreAppointments;
		private int displayDepth;
		private ArrayList owners = new ArrayList();
		private DayHeaderCollection rows = new DayHeaderCollection();

		internal DateTime Date { get { return this.solteza_Date; } }
		internal DateTime GetDate() { return this.solteza_Date; }

		internal ScheduleAppointmentOwner Owner { get { return this.solteza_user; } }
		internal ScheduleAppointmentOwner GetOwner() { return this.solteza_user; }
		internal void SetOwner(ScheduleAppointmentOwner owner) { this.solteza_user = owner; }
		/// <summary>The owners whose appointments the column shows.</summary>
		internal ArrayList Owners { get { return this.owners; } }

		internal ScheduleFormatStyle GetFormatStyle() { return this.solteza_style; }
		internal void SetFormatStyle(ScheduleFormatStyle style) { this.solteza_style = style; }

		internal ScheduleHourRangeCollection GetHourRanges() { return this.solteza_times; }

		/// <summary>The column's rectangle, under the names its callers use.</summary>
		internal Rectangle Bounds
		{
			get { return this.solteza_vBounds; }
			set { this.solteza_vBounds = value; }
		}
		internal Rectangle ColumnBounds { get { return this.solteza_vBounds; } }
		internal Rectangle canvas { get { return this.solteza_vBounds; } }
		internal Rectangle CellBounds
		{
			get { return this.solteza_vBounds; }
			set { this.solteza_vBounds = value; }
		}
		internal Rectangle PartitionRectangle { get { return this.solteza_vBounds; } }

		/// <summary>The position its collection gave it when it was added.</summary>
		internal int GetIndex() { return this.solteza_index; }

		internal bool IsInRange() { return this.solteza_Enabled; }
		internal void SetInRange(bool inRange) { this.solteza_Enabled = inRange; }

		/// <summary>The time rows of the column.</summary>
		internal HeaderItemCollection Appointment { get { return this.solteza_item; } }

		/// <summary>The hour cells of the column.</summary>
		internal DayHeaderCollection GetRows() { return this.rows; }

		internal int GetPage() { return this.page; }
		internal void SetPage(int page) { this.page = page; }

		/// <summary>The caption, or the day of the month where there is none.</summary>
		internal string GetDayText()
		{
			return this.solteza_capt.Length > 0 ? this.solteza_capt : this.solteza_Date.Day.ToString();
		}

		internal void SetHasMoreAppointments(bool value) { this.hasMoreAppointments = value; }
		internal bool HasHiddenAppointments() { return this.hasMoreAppointments; }

		/// <summary>The number of side-by-side slot columns the appointments of the day need.</summary>
		internal void SetDisplayDepth(int depth) { this.displayDepth = depth; }
	}
}
