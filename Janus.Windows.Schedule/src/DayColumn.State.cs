/*
 * Holds the per-column state for a date in the schedule's day view: an optional owner, display
 * settings such as caption, colors, size and style, layout bounds, and two position indexes. The
 * properties are plain accessors with no validation or change notification, so any redraw after a
 * change is up to the caller.
 */
using System;
using System.Drawing;

namespace Janus.Windows.Schedule 
{
	internal partial class DayColumn
	{ 
		
		/// <summary>
		/// Each constructor sets only the date plus the fields it takes as arguments; every other
		/// field keeps its declared default.
		/// </summary>
		internal  DayColumn(DateTime date)
		{
			solteza_Date = date;
		}
		
		internal  DayColumn(DateTime date, ScheduleAppointmentOwner user)
		{
			solteza_Date = date;
			solteza_user = user;
		}
		internal  DayColumn(DateTime date, Rectangle bounds, String caption)
		{
			solteza_Date = date;
			solteza_vBounds=bounds;
			solteza_capt=caption;
		}

		internal  DayColumn(DateTime date, Rectangle bounds)
		{
			solteza_Date = date;
			solteza_vBounds=bounds;
		}
		private DateTime solteza_Date;
		private ScheduleHourRangeCollection solteza_times=null;
		private ScheduleAppointmentOwner solteza_user=null;
		private int solteza_itemIndex=-1;
		private ScheduleFormatStyle solteza_style=null;
		/// <summary>
		/// _Index starts at -1 and is set to the column's list position by DayColumnCollection.Add.
		/// </summary>
		private int solteza_index=-1;
		private string solteza_capt=String.Empty;
		/// <summary>
		/// Color.Empty leaves the back and fore colors unset until a caller assigns them.
		/// </summary>
		private Color solteza_backColor=Color.Empty;
		private Color solteza_foreColor=Color.Empty;
		private int solteza_width=0;
		private int solteza_height=0;
		private bool solteza_Hidden=false;
		/// <summary>
		/// Public field that is read and written directly; bounds passed to a constructor are
		/// stored here.
		/// </summary>
		public Rectangle solteza_vBounds = Rectangle.Empty;
		private bool solteza_Enabled = true;
		private HeaderItemCollection solteza_item = new HeaderItemCollection();

		public ScheduleHourRangeCollection _Times	{
			get		{	return solteza_times;	}
			set		{	solteza_times = value;	}
	}

		public ScheduleAppointmentOwner _user	{
			get		{	return solteza_user;		}
			set		{	solteza_user = value;		}
	}

		internal int _ItemIndex	{
			get		{	return solteza_itemIndex;	}
			set		{	solteza_itemIndex = value;	}
	}

		public ScheduleFormatStyle _Style	{
			get		{	return solteza_style;	}
			set		{	solteza_style = value;	}
	}

		public int _Index	{
			get		{	return solteza_index;	}
			set		{	solteza_index = value;	}
	}

		/// <summary>
		/// Setters that compare before assigning behave the same as a plain assignment, since
		/// nothing else happens when the value changes.
		/// </summary>
		public string _Content	{
			get		{	return solteza_capt;	           }
			set			{	if (solteza_capt != value) {  solteza_capt = value; } }
	}

		public Color _BackColor	{
			get		{	return solteza_backColor;	      }
			set			{	if (solteza_backColor != value) {  solteza_backColor = value; } }
	}

		public Color _ForeColor	{
			get		{	return solteza_foreColor;	}
			set			{	if (solteza_foreColor != value) { solteza_foreColor = value; } }
	}

		public int _Width	{
			get		{	return solteza_width;	      }
			set			{	if (solteza_width != value) { solteza_width = value; } }
	}

		public int _Height	{
			get		{	return solteza_height;	}
			set			{	if (solteza_height != value) { solteza_height = value; } }
	}

		public bool _Hidden	{
			get		{	return solteza_Hidden;	}
			set		{	solteza_Hidden = value;	}
	}

		/// <summary>
		/// The date is stored as given, time included. DayColumnCollection's date lookup compares
		/// it against a date-only value.
		/// </summary>
		public DateTime _solteza_Date	{
			get		{	return solteza_Date;	}
			set			{	if (solteza_Date != value) { solteza_Date = value; } }
	}

		public bool _Enabled	{
			get		{	return solteza_Enabled;	}
			set		{	solteza_Enabled = value;	}
	}

		/// <summary>
		/// The header item collection is created with the column and has no setter, so only its
		/// contents can change.
		/// </summary>
		public HeaderItemCollection _item	{
			get		{	return solteza_item;	}
	}
	}
}
