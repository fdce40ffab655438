/*
 * Represents one appointment in a schedule: its start and end times, text, display settings,
 * reminder and its recurrence role, which is not recurring, a master with a pattern, a generated
 * occurrence, or an exception. When the appointment is attached to a Schedule, property setters
 * first ask CanChangeAppointment, then fire a cancelable changing event whose ProposedValue may
 * replace the new value, store it, either invalidate the drawing or report changed values, and
 * finally fire the changed event. Editing an occurrence first turns it into an exception through
 * CreateException, and the edit is dropped if that is cancelled. Layout serialization writes only
 * non-default values, and the DoSerialize flag limits SettingsInfo to display settings. Field
 * values come from a local values array when one exists, otherwise from the master or the
 * Schedule.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Security.Permissions;
using Janus.Windows.Common.Layouts;
namespace Janus.Windows.Schedule
{
	/// <summary>
	/// Encapsulates an appointment in a schedule.
	/// </summary>
	public partial class ScheduleAppointment : ICloneable, IJanusXmlLayoutsSupport, IFormatStyleOwner
	{
		#region Fields

		/// <summary>
		/// Every constructor creates it with this appointment as its owner, and the Reminder setter
		/// replaces null with a new one, so code here reads it without a null check.
		/// </summary>
		private Reminder reminder;
		/// <summary>
		/// Exposed read-only through Index; the shown code never assigns it.
		/// </summary>
		internal int index;
		/// <summary>
		/// The old* fields hold a snapshot taken by SaveCurrentDateValues and put back by
		/// RestoreDateValues.
		/// </summary>
		internal DateTime oldStartTime;
		private DateTime oldEndTime;
		internal TimeSpan oldDuration;
		internal object oldOwner;
		/// <summary>
		/// Offset between this appointment's time of day and a reference time, computed in
		/// SaveCurrentDateValues and added back in MoveDateValues when the day may change.
		/// </summary>
		private TimeSpan timeSpan;
		/// <summary>
		/// When non-null, GetValue and SetValue read and write this array instead of going through
		/// the Schedule; SetValuesSize creates it and RemoveValues drops it.
		/// </summary>
		private object[] values;
		/// <summary>
		/// Copied onto the new RecurrenceException's disableReminder flag in CreateException.
		/// </summary>
		internal bool disableOccurrenceReminder;

		/// <summary>
		/// Set by CloneException to the appointment the copy was taken from.
		/// </summary>
		internal ScheduleAppointment sourceAppointment = null;
		internal bool removingByFilter;
		internal bool selected = false;
		private ScheduleFormatStyle formatStyle = null;
		/// <summary>
		/// The RecurrencePattern setter makes this Master or NotRecurring, Clone(start, end) makes
		/// Occurrence, the RecurrencePatternInfo setter can make Exception, and a cancelled
		/// CreateException puts it back to Occurrence.
		/// </summary>
		internal RecurrenceState recurrenceState = RecurrenceState.NotRecurring;
		internal bool inLayout = false;
		/// <summary>
		/// Set by SetParentAppointment; RecurrencePattern, DataRow and GetValue read through it for
		/// occurrences.
		/// </summary>
		private ScheduleAppointment masterAppointment = null;
		private RecurrencePattern recurrencePattern = null;
		/// <summary>
		/// Cached owner; the Schedule getter overwrites it from appointmentCollection whenever that
		/// is set.
		/// </summary>
		internal Schedule schedule = null;
		private bool disableReminder = false;
		private Rectangle childRectangle = Rectangle.Empty;
		internal int layoutColumn = 0;
		internal int layoutColumnCount = 0;
		internal int layoutRow = 0;
		internal int layoutRowCount = 0;
		internal int layoutLevel = 0;
		internal ScheduleAppointmentCollection appointmentCollection = null;
		internal string description = string.Empty;
		internal string text = string.Empty;
		/// <summary>
		/// Blue is the default; Serialize and ShouldSerializeSettings skip the color while it is
		/// Blue, and Deserialize falls back to Blue.
		/// </summary>
		private Color borderColor = Color.Blue;
		/// <summary>
		/// Cached length; the Duration getter recomputes it from the two times on each read.
		/// </summary>
		internal TimeSpan duration = TimeSpan.Zero;
		/// <summary>
		/// -1 means no row; DataRow uses it only when it lies inside the CurrencyManager's count.
		/// </summary>
		internal int dataRowIndex = -1;
		private string key = "";
		internal object dataRow = null;
		/// <summary>
		/// -1 is the default for each image index; Serialize omits it and Deserialize falls back to
		/// it.
		/// </summary>
		private int imageIndex1 = -1;
		private int imageIndex2 = -1;
		private string prefix = "";
		private int imageIndex3 = -1;
		private int imageIndex4 = -1;
		internal bool isNew = false;
		private bool allDayEvent = false;
		private object tag = null;
		internal bool reminderDisabled = false;
		/// <summary>
		/// MinValue marks an unset time; Serialize omits it and Deserialize falls back to it.
		/// </summary>
		internal DateTime endTime = DateTime.MinValue;
		/// <summary>
		/// Public as Owner; it is compared and replaced as one of the date values in
		/// InitializerDate and the save and restore pair.
		/// </summary>
		internal object customObject = null;
		internal DateTime startTime = DateTime.MinValue;
		/// <summary>
		/// Filled by CreateException when an occurrence is edited, or by the RecurrencePatternInfo
		/// setter; the RecurrencePatternInfo getter writes it out for the Exception state.
		/// </summary>
		private RecurrenceException exception = null;

		#endregion

		#region Constructors

		/// <summary>
		/// Creates an appointment that starts and ends today.
		/// </summary>
		public ScheduleAppointment()
		{
			// Start and end are both today at midnight, so the appointment has zero length.
			this.reminder = new Reminder(this);
			this.startTime = DateTime.Today;
			this.endTime = DateTime.Today;
		}

		/// <summary>
		/// Creates an appointment with the specified start time.
		/// </summary>
		public ScheduleAppointment(DateTime appointmentStart)
		{
			// endTime stays DateTime.MinValue here, so Duration reads zero and the AllDayEvent
			// setter treats the end as unset.
			this.startTime = appointmentStart;
			this.reminder = new Reminder(this);
		}

		/// <summary>
		/// Creates an appointment with the specified start time and text.
		/// </summary>
		public ScheduleAppointment(DateTime appointmentStart, DateTime appointmentEnd) : this(appointmentStart, appointmentEnd, "")
		{
		}

		/// <summary>
		/// Creates an appointment with the specified start time, end time and text.
		/// </summary>
		public ScheduleAppointment(DateTime appointmentStart, DateTime appointmentEnd, string text)
		{
			this.startTime = appointmentStart;
			this.endTime = appointmentEnd;
			// A negative result is stored as is; the Duration getter reports zero whenever the end
			// is not after the start.
			this.duration = appointmentEnd.Subtract(appointmentStart);
			this.text = text;
			this.reminder = new Reminder(this);
		}

		/// <summary>
		/// Creates an appointment with the specified start time and text.
		/// </summary>
		public ScheduleAppointment(DateTime appointmentStart, string text)
		{
			this.startTime = appointmentStart;
			// End equals start, so the appointment has zero length.
			this.endTime = this.startTime;
			this.text = text;
			this.reminder = new Reminder(this);
		}

		#endregion

		#region IJanusXmlLayoutsSupport Members

		/// <summary>
		/// Normally true; SettingsInfo clears it while writing or reading, so that only display
		/// settings, the reminder and the all-day flag pass through, and times, text, key, pattern,
		/// tag and owner are left alone.
		/// </summary>
		private bool DoSerialize = true;

		/// <summary>
		/// The layout system identifies this object by its Key.
		/// </summary>
		string IJanusXmlLayoutsSupport.Identifier
		{
			get
			{
				return Key;
			}
		}

		bool IJanusXmlLayoutsSupport.IsCollection
		{
			get { return false; }
		}

		/// <summary>
		/// Each value falls back to the same default the field initializers use, so a property that
		/// Serialize omitted returns to its default.
		/// </summary>
		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
		{
			formatStyle = (ScheduleFormatStyle) JanusLayoutReader.GetPropertyValue(info, "FormatStyle", typeof(ScheduleFormatStyle), null);
			// Re-pointing the owner routes later style changes back to this appointment through
			// InvalidateFormatStyleLayout.
			if (formatStyle != null)
				formatStyle.owner = this;

			borderColor = (Color)JanusLayoutReader.GetPropertyValue(info, "BorderColor", typeof(Color), Color.Blue);
			imageIndex1 = (int)JanusLayoutReader.GetPropertyValue(info, "ImageIndex1", typeof(int), -1);
			imageIndex2 = (int)JanusLayoutReader.GetPropertyValue(info, "ImageIndex2", typeof(int), -1);
			imageIndex3 = (int)JanusLayoutReader.GetPropertyValue(info, "ImageIndex3", typeof(int), -1);
			imageIndex4 = (int)JanusLayoutReader.GetPropertyValue(info, "ImageIndex4", typeof(int), -1);
			prefix = (string) JanusLayoutReader.GetPropertyValue(info, "Prefix", typeof(string), string.Empty);

			// The saved reminder is read into the existing Reminder object, so its link to this
			// appointment is kept.
			PropertyValue value = info["Reminder"];
			if (value != null)
				value.DeserializeObject(reminder);

			//Read only schedule info if available
			this.allDayEvent = (bool)JanusLayoutReader.GetPropertyValue(info, "AllDayEvent", typeof(bool), false);
			// The all-day flag is read into the field, not the setter, so the stored times are not
			// reshaped.
			if (this.DoSerialize)
			{
				// Fields are assigned directly, so no changing or changed events fire during a
				// load.
				description = (string) JanusLayoutReader.GetPropertyValue(info, "Description", typeof(string), string.Empty);
				endTime = (DateTime)JanusLayoutReader.GetPropertyValue(info, "EndTime", typeof(DateTime), DateTime.MinValue);
				startTime = (DateTime)JanusLayoutReader.GetPropertyValue(info, "StartTime", typeof(DateTime), DateTime.MinValue);
				text = (string) JanusLayoutReader.GetPropertyValue(info, "Text", typeof(string), string.Empty);
				key = (string) JanusLayoutReader.GetPropertyValue(info, "Key", typeof(string), string.Empty);
				
				// Start and end are read above first because the RecurrencePattern setter fills an
				// empty pattern's start time and duration from them.
				PropertyValue patternValue = info["RecurrencePattern"];
				if (patternValue != null)
				{
					RecurrencePattern pattern = new RecurrencePattern();
					patternValue.DeserializeObject(pattern);
					this.RecurrencePattern = pattern;
				}

				// A string tag with no type name is kept as a string; with a type name it is
				// converted back, and any exception during resolving or converting keeps the raw
				// string.
				string tagValue = (string)JanusLayoutReader.GetPropertyValue(info, "Tag", typeof(string), null);
                if (tagValue != null)
                {
                    string tagTypeInfo = (string)JanusLayoutReader.GetPropertyValue(info, "TagTypeInfo", typeof(string), null);
                    if (tagTypeInfo != null)
                    {
                        try
                        {
                            Type tagType = Type.GetType(tagTypeInfo);
                            if (tagType != null)
                                tag = PropertyValue.ConvertValue(tagValue, tagType);
                        }
                        catch { tag = tagValue; }
                    }
                    else
                        tag = tagValue;
                } else
                    tag = null;

                // Any exception while resolving the type or converting the value keeps the raw
                // string as the owner.
                string customValue = (string)JanusLayoutReader.GetPropertyValue(info, "CustomValue", typeof(string), null);
                if (customValue != null)
                {
                    string customTypeInfo = (string)JanusLayoutReader.GetPropertyValue(info, "CustomValueTypeInfo", typeof(string), null);
                    try
                    {
                        if (customTypeInfo != null)
                        {
                            Type tagType = Type.GetType(customTypeInfo);
                            customObject = PropertyValue.ConvertValue(customValue, tagType);
                        }
                        else
                            customObject = customValue;
                    }
                    catch { customObject = customValue; }
                } else
                    customObject = null;

				// Recomputed from the times just read; when both were missing the result is zero.
				duration = endTime.Subtract(startTime);
			}
		}

		/// <summary>
		/// Writes only values that differ from the defaults Deserialize falls back to, so reading
		/// the output restores the same state.
		/// </summary>
		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
			//FormatStyle.
			if (formatStyle != null && !formatStyle.IsEmpty)
				info.AddValue("FormatStyle", formatStyle);

			if (borderColor != Color.Blue)
				info.AddValue("BorderColor", borderColor);
            if (imageIndex1 != -1)
                info.AddValue("ImageIndex1", imageIndex1);
            if (imageIndex2 != -1)
                info.AddValue("ImageIndex2", imageIndex2);
            if (imageIndex3 != -1)
				info.AddValue("ImageIndex3", imageIndex3);
            if (imageIndex4 != -1)
                info.AddValue("ImageIndex4", imageIndex4);
            if (prefix.Length > 0)
                info.AddValue("Prefix", prefix);
            // The reminder is written only when HasChanges reports a change.
            if (reminder.HasChanges())
				info.AddValue("Reminder", reminder);

			if (this.allDayEvent)
				info.AddValue("AllDayEvent", this.allDayEvent);

			// With DoSerialize false, as set by SettingsInfo, none of the schedule data below is
			// written.
			if (this.DoSerialize)
			{
                if (description.Length > 0)
                    info.AddValue("Description", description);
                if (endTime != DateTime.MinValue)
                    info.AddValue("EndTime", this.endTime);
                if (text.Length > 0)
                    info.AddValue("Text", text);

                if (!startTime.Equals(DateTime.MinValue))
                    info.AddValue("StartTime", this.startTime);
                if (key.Length > 0)
                    info.AddValue("Key", this.key);

				if (this.recurrencePattern != null)
					info.AddValue("RecurrencePattern", this.RecurrencePattern);

				// Non-string tags also get their full type name, so Deserialize can convert the
				// text back into that type; string tags are written without it.
				if (tag != null)
				{
                    if (tag.GetType() != typeof(string))
                        info.AddValue("TagTypeInfo", tag.GetType().FullName);
                    if (tag.GetType().IsEnum)
                    {
                        int Dummy = (int)this.tag;
                        info.AddValue("Tag", this.tag);
                    } else
                    {
                        if (tag.GetType() != typeof(string))
                            info.AddValue("TagTypeInfo", tag.GetType().FullName);
                        info.AddValue("Tag", this.tag);
                    }
                }

                // A non-string owner gets its full type name written beside the value, matching
                // what Deserialize expects.
                if (customObject != null)
                {
                    if (customObject.GetType() != typeof(string))
                        info.AddValue("CustomValueTypeInfo", this.customObject.GetType().FullName);
                    info.AddValue("CustomValue", this.customObject);
                }

				// The writer and this appointment are passed to the owning Schedule last, after
				// every appointment entry above has been added.
				if (this.Schedule != null)
					this.Schedule.WhenAddingAppointment(info, this);
			}
		}

		#endregion

		#region ICloneable Methods

		/// <summary>
		/// Creates and returns a copy of an appointment.
		/// </summary>
		public object Clone()
		{
			// The two-time constructor computes the duration. Reminder, format style and pattern
			// are copied and re-pointed at the copy, while tag and owner are shared by reference.
			// Key, data row and collection membership are not carried over, so the copy has no
			// Schedule.
			ScheduleAppointment newAppointment = new ScheduleAppointment(startTime, endTime);
			newAppointment.allDayEvent = this.allDayEvent;
			newAppointment.borderColor = this.borderColor;
			newAppointment.description = this.description;
			newAppointment.imageIndex1 = this.imageIndex1;
			newAppointment.imageIndex2 = this.imageIndex2;
			newAppointment.imageIndex3 = this.imageIndex3;
			newAppointment.imageIndex4 = this.imageIndex4;
			newAppointment.text = this.text;
            newAppointment.reminder = this.reminder.CloneWithoutAppointment();
            // The cloned reminder has no appointment until it is linked here.
            newAppointment.reminder.appointment = newAppointment;

            if (recurrencePattern != null)
            {
                // A cloned pattern makes the copy a master in its own right.
                newAppointment.recurrencePattern = this.recurrencePattern.Clone(newAppointment);
                newAppointment.recurrenceState = RecurrenceState.Master;
            }

			if (formatStyle != null)
			{
				newAppointment.formatStyle = (ScheduleFormatStyle) this.formatStyle.Copy();
				newAppointment.formatStyle.owner = newAppointment;
			}

			newAppointment.tag = this.tag;
            newAppointment.customObject = this.customObject;
			return newAppointment;
		}

		internal object CloneWithoutRecurrence()
		{
			// Same copy as Clone but with no pattern, so the result stays NotRecurring until the
			// caller changes its state.
			ScheduleAppointment newAppointment = new ScheduleAppointment(startTime, endTime);
			newAppointment.allDayEvent = this.allDayEvent;
			newAppointment.borderColor = this.borderColor;
			newAppointment.description = this.description;
			newAppointment.imageIndex1 = this.imageIndex1;
			newAppointment.imageIndex2 = this.imageIndex2;
			newAppointment.imageIndex3 = this.imageIndex3;
			newAppointment.imageIndex4 = this.imageIndex4;
			newAppointment.text = this.text;
            newAppointment.reminder = this.reminder.CloneWithoutAppointment();
            newAppointment.reminder.appointment = newAppointment;

			if (formatStyle != null)
			{
				newAppointment.formatStyle = (ScheduleFormatStyle) this.formatStyle.Copy();
				newAppointment.formatStyle.owner = newAppointment;
			}

			newAppointment.tag = this.tag;
            newAppointment.customObject = this.customObject;
			return newAppointment;
		}

		internal ScheduleAppointment Clone(DateTime start, DateTime end)
		{
			// Builds one occurrence of this master. The copy has no Schedule, so Move raises no
			// events, and it is still NotRecurring, so Move does not try to create an exception.
			ScheduleAppointment newAppointment = (ScheduleAppointment) this.CloneWithoutRecurrence();
			newAppointment.Move(start, end);

			if (newAppointment.Reminder != null && newAppointment.Reminder.Enabled)
			{
				DateTime newReminderDateTime = newAppointment.Reminder.GetReminderDateTime();
				// RecurrencePattern here is this master's pattern. An occurrence whose reminder
				// time is at or before the pattern's ModifiedDate is silenced; with ModifiedDate
				// 9:45, a reminder due at 9:40 is disabled.
				if (newReminderDateTime <= RecurrencePattern.ModifiedDate)
					newAppointment.Reminder.enabled = false;
			}

			// The state is set only after Move, because InitializerDate creates an exception for
			// an appointment already marked Occurrence.
			newAppointment.recurrenceState = RecurrenceState.Occurrence;
			return newAppointment;
		}

		internal ScheduleAppointment CloneException()
		{
			// The copy is linked back through sourceAppointment and keeps the old duration from
			// the last SaveCurrentDateValues.
			ScheduleAppointment newAppointment = (ScheduleAppointment)this.CloneWithoutRecurrence();
            newAppointment.sourceAppointment = this;
			newAppointment.oldDuration = this.oldDuration;
			return newAppointment;
		}

		#endregion

		/// <summary>
		/// Called when the format style changes. An occurrence first becomes an exception so the
		/// new style belongs to it alone; a master then has its recurrences refreshed so the
		/// generated occurrences show the style.
		/// </summary>
		void IFormatStyleOwner.InvalidateFormatStyleLayout()
		{
			if (this.recurrenceState == RecurrenceState.Occurrence)
				this.CreateException();

			if (this.Schedule != null)
			{
				this.ApplyPropertyChanges(true);
				if (this.recurrenceState == RecurrenceState.Master)
					this.Schedule.RefreshRecurrences();
			}
		}

		#region Public Properties

		/// <summary>
		/// Indicates whether the ScheduleAppointment is selected.
		/// </summary>
		[Description("Indicates whether the ScheduleAppointment is selected.")]
		public bool Selected
		{
			get
			{
				return this.selected;
			}
			set
			{
				// Unselect runs before the flag is cleared and Select after it is set, so the
				// Schedule sees the flag in the matching state each time.
				if (this.selected != value)
				{
					if (this.Schedule != null)
					{
						if (this.selected == true)
							this.schedule.UnselectAppointment(this);
					}

					this.selected = value;

					if (this.Schedule != null)
					{
						if (this.selected == true)
							this.schedule.SelectAppointment(this);
					}
				}
			}
		}

		/// <summary>
		/// The redraw flag decides whether an occurrence is turned into an exception. Attached
		/// appointments may queue their reminder, and an occurrence refreshes its master's
		/// occurrence layout while any other appointment refreshes its own.
		/// </summary>
		internal void ApplyChanges(bool redraw, bool addReminder)
		{
			if (this.recurrenceState == RecurrenceState.Occurrence)
			{
				if (redraw)
					this.CreateException();
			}

			if (this.RecurrenceState == RecurrenceState.Master)
			{
				// A master with an enabled reminder and no ModifiedDate gets one set to now minus
				// the reminder interval: with a 15 minute interval at 10:00 it becomes 9:45, and
				// Clone(start, end) then disables every occurrence reminder due at or before 9:45.
				if (this.RecurrencePattern.ModifiedDate == DateTime.MinValue)
				{
					if ((reminder != null) && (reminder.Enabled))
						this.RecurrencePattern.ModifiedDate = DateTime.Now.Subtract(reminder.ReminderInterval);
				}
			}

            if (Schedule != null)
            {
                if (addReminder && this.Reminder != null && this.Reminder.Enabled)
                    this.Schedule.TriggerReminder(this);

                if (this.recurrenceState == RecurrenceState.Occurrence)
                {
                    this.schedule.RefreshOccurrenceLayout(this.MasterAppointment);
                    return;
                }
                else
                    this.schedule.RefreshOccurrenceLayout(this);
            }
		}

		/// <summary>
		/// Indicates the format style of this appointment.
		/// </summary>
		public ScheduleFormatStyle FormatStyle
		{
			// Creates an empty style owned by this appointment on first read, so the getter never
			// returns null; ShouldSerializeFormatStyle therefore tests IsEmpty as well as null.
			get
			{
				if (this.formatStyle == null)
					this.formatStyle = new ScheduleFormatStyle(this, PredefinedStyle.None);

				return this.formatStyle;
			}
		}

		/// <summary>
		/// Indicates the reccurrence state of this appointment.
		/// </summary>
		public RecurrenceState RecurrenceState
		{
			get
			{
				return this.recurrenceState;
			}
		}

		/// <summary>
		/// Indicates whether this appointment is a reccurring.
		/// </summary>
		public bool IsRecurring
		{
			// True for Master, Occurrence and Exception alike.
			get
			{
				if (this.recurrenceState != RecurrenceState.NotRecurring)
					return true;
				else
					return false;
			}
		}

		/// <summary>
		/// Resets the format style of this appointment to the parent appointment template.
		/// </summary>
		public void ResetFormatStyle()
		{
			// The old style's owner is cleared so edits through a reference still held elsewhere
			// no longer reach this appointment. An empty style is left in place.
			if (this.formatStyle != null && !this.formatStyle.IsEmpty)
			{
				this.formatStyle.owner = null;
				this.formatStyle = new ScheduleFormatStyle(this, PredefinedStyle.None);
			}
		}

		/// <summary>
		/// Indicates whether the format style differs from its default.
		/// </summary>
		public bool ShouldSerializeFormatStyle()
		{
			// Follows the ShouldSerialize naming pattern that designers use to decide whether to
			// persist FormatStyle.
			return this.formatStyle != null && !this.formatStyle.IsEmpty;
		}

		/// <summary>
		/// Checks the same defaults Serialize uses for format style, border color, image indexes,
		/// prefix and reminder; when all match, SettingsInfo returns an empty string.
		/// </summary>
		private bool ShouldSerializeSettings()
		{
			if ((this.formatStyle != null && !this.formatStyle.IsEmpty) || this.borderColor != Color.Blue)
				return true;
			if (imageIndex1 != -1)
				return true;
			if (imageIndex2 != -1)
				return true;
			if (imageIndex3 != -1)
				return true;
			if (imageIndex4 != -1)
				return true;
			if (prefix.Length > 0)
				return true;
			if (reminder.HasChanges())
				return true;

			return false;
		}

		/// <summary>
		/// Indicates the settings info formatted in an XML string.
		/// </summary>
		public string SettingsInfo
		{
			get
			{
				if (this.ShouldSerializeSettings())
				{
					// The appointment is wrapped under the name "appointment", which the setter
					// looks up when reading.
					PropertyValue pv = new PropertyValue("appointment", this);
					// Limits Serialize to the display settings for this one write and turns full
					// serialization back on afterwards.
					this.DoSerialize = false;
					JanusLayoutWriter ls = new JanusLayoutWriter(pv, true);
					string retval = ls.ToString();
					this.DoSerialize = true;
					return retval;
				}
				else
					return "";
			}
			set
			{
				JanusLayoutReader ls = JanusLayoutReader.FromString(value);
				// When the string holds no "appointment" entry, nothing changes.
				PropertyValue pv = ls["appointment"];
				if (pv != null)
				{
					// Limits Deserialize to the display settings, so times, text, key and pattern
					// keep their current values.
					this.DoSerialize = false;
					pv.DeserializeObject(this);
					this.DoSerialize = true;
				}
			}
		}

		/// <summary>
		/// Indicates the recurrence pattern or exception info formatted in an XML string.
		/// </summary>
		public string RecurrencePatternInfo
		{
			get
			{
				// Master returns the serialized pattern, Exception returns its exception's XML or
				// an empty string, and NotRecurring and Occurrence return an empty string.
				switch (this.recurrenceState)
				{
					case RecurrenceState.Master:
						return this.RecurrencePattern.RecurrencePatternSerialized();
					case RecurrenceState.Exception:
						if (this.exception != null)
							return exception.ToXmlString();
						else
							return "";
					default:
						return "";
				}
			}
			set
			{
				JanusLayoutReader ls = JanusLayoutReader.FromString(value);
				// A pattern entry takes precedence; an exception entry is read only when no
				// pattern is present.
				PropertyValue pv = ls["RecurrencePattern"];
				if (pv != null)
				{
					RecurrencePattern pattern = new RecurrencePattern();
					// The owner is set before the property is assigned, for the setter's check
					// that the pattern belongs to no other appointment.
					pattern.masterAppointment = this;
					pv.DeserializeObject(pattern);
					this.RecurrencePattern = pattern;
					return;
				}

				pv = ls["RecurrenceException"];
				if (pv != null)
				{
					this.exception = new RecurrenceException();
					this.exception.Appointment = this;
					// refresh stays off while the exception's values are read and is turned on
					// once they are all in place.
					this.exception.refresh = false;
					pv.DeserializeObject(this.exception);
					this.exception.refresh = true;
					this.recurrenceState = RecurrenceState.Exception;
					return;
				}

				// A string with neither entry marks the appointment as not recurring.
				this.recurrenceState = RecurrenceState.NotRecurring;
			}
		}

		internal void SetParentAppointment(ScheduleAppointment appointment)
		{
			// Links an occurrence to its master and takes the master's Schedule; passing null
			// removes the link but keeps any Schedule already cached.
			this.masterAppointment = appointment;
			if (this.masterAppointment != null)
				this.schedule = this.masterAppointment.Schedule;
		}

		/// <summary>
		/// The master appointment of this occurrence.
		/// </summary>
		public ScheduleAppointment MasterAppointment
		{
			get
			{
				return this.masterAppointment;
			}
		}

		/// <summary>
		/// Indicates the recurrence pattern of this appointment.
		/// </summary>
		public RecurrencePattern RecurrencePattern
		{
			get
			{
				// Occurrences and exceptions with a master report the master's pattern; an
				// exception without a master or own pattern reports the one on its
				// RecurrenceException.
				if (this.IsRecurring == true)
				{
                    if (this.MasterAppointment != null)
					    return this.MasterAppointment.RecurrencePattern;
                    else if (this.Exception != null && (this.recurrencePattern == null))
                        return this.Exception.RecurrencePattern;
				}
				return this.recurrencePattern;
			}
			set
			{
                // Occurrences forward the new pattern to their master. A pattern already owned by
                // another appointment is rejected with InvalidOperationException, and the old
                // pattern's exceptions are cleared before the switch.
                if (this.RecurrencePattern != value)
                {
                    if (this.MasterAppointment != null)
                    {
                        this.MasterAppointment.RecurrencePattern = value;
                        return;
                    }
                    else
                    {
                        if ((value != null) && (value.MasterAppointment != null) && (value.MasterAppointment != this))
                            throw new InvalidOperationException("The RecurrencePattern object belongs to another ScheduleAppointment.");
                    }

                    if (recurrencePattern != null)
                        recurrencePattern.Exceptions.Clear();

                    if (value == null)
                        this.recurrenceState = RecurrenceState.NotRecurring;
                    else
                        this.recurrenceState = RecurrenceState.Master;

                    recurrencePattern = value;
                    // Empty pattern values are filled from this appointment: for an appointment
                    // from 14:30 to 15:15 on a Wednesday, the pattern gets start date that day,
                    // day of week Wednesday, StartTime 14:30 and Duration 45 minutes.
                    if (recurrencePattern != null)
                    {
                        if ((reminder != null) && (recurrencePattern.ModifiedDate == DateTime.MinValue))
                            recurrencePattern.ModifiedDate = DateTime.Today;

                        if (recurrencePattern.PatternStartDate == DateTime.MinValue)
                            recurrencePattern.PatternStartDate = this.StartTime.Date;

                        if (recurrencePattern.DayOfWeek == ScheduleDayOfWeek.None)
                            recurrencePattern.DayOfWeek = Utilities.ToScheduleDayOfWeek(this.StartTime.Date.DayOfWeek);

                        if (recurrencePattern.StartTime == TimeSpan.Zero && recurrencePattern.EndTime == TimeSpan.Zero)
                        {
                            // BeginEdit and EndEdit bracket the start time and duration so both
                            // are applied together.
                            recurrencePattern.BeginEdit();
                            recurrencePattern.StartTime = this.StartTime.TimeOfDay;
                            recurrencePattern.Duration = this.EndTime.Subtract(this.StartTime);
                            recurrencePattern.EndEdit();
                        }

                        recurrencePattern.masterAppointment = this;
                    }

                    this.RefreshOccurrenceState();
                    // Appointments that already have exceptions in the pattern are taken out of
                    // the layout's generated occurrences.
                    if ((recurrencePattern != null) && (recurrencePattern.Exceptions.Count > 0))
                    {
                        if (this.Schedule != null)
                        {
                            //get rid of the occurrence
                            foreach (RecurrenceException exception in recurrencePattern.Exceptions)
                                this.Schedule.RemoveOccurrenceInLayout(exception.Appointment);
                        }
                    }
                }
			}
		}


		/// <summary>
		/// The Schedule containing the ScheduleAppointment.
		/// </summary>
		[Browsable(false)]
		public Schedule Schedule
		{
			get
			{
				// Membership in a collection wins over the cached field, and the cache is updated
				// from it on every read.
				if (this.appointmentCollection != null)
				{
					this.schedule = this.appointmentCollection.Schedule;
					return this.schedule;
				}
				else if (this.schedule != null)
					return this.schedule;
				else
					return null;
			}
		}

        internal bool DisableReminder
        {
            get
            {
                return this.disableReminder;
            }
            set
            {
                this.disableReminder = value;
            }
        }

		/// <summary>
		/// Indicates whether the ScheduleAppointment is being edited.
		/// </summary>
		[Browsable(false)]
		public bool IsEditing
		{
			get
			{
				// True only when the Schedule has an appointment editor and that editor's
				// solteza_Appointment is this appointment.
				if (this.Schedule != null && this.schedule.GetAppointmentEditor() != null && this.Schedule.GetAppointmentEditor().solteza_Appointment == this)
					return true;
				else
					return false;
			}
		}

		/// <summary>
		/// The Reminder object associated with this ScheduleAppointment.
		/// </summary>
		[Description("The Reminder object associated with this ScheduleAppointment.")]
		public Reminder Reminder
		{
			get
			{
				return this.reminder;
			}
			set
			{
                //refresh 
                if (value == null)
                    value = new Reminder(this);

				if (this.reminder != value)
				{
                    // An occurrence becomes an exception first, so the new reminder belongs to it
                    // alone.
                    if (this.recurrenceState == RecurrenceState.Occurrence)
                        this.CreateException();

                    this.reminder = value;                
					this.reminder.appointment = this;
					// Redraws and, when the new reminder is enabled, hands it to the Schedule.
					this.ApplyChanges(true, true);
				}
			}
		}

		internal bool ShouldPlayReminder
		{
			get
			{
				// An enabled reminder with a sound file plays. A master with a disabled reminder
				// that has a sound file then asks each of its exceptions; a master whose reminder
				// has no sound file stops here with false.
				if (this.Reminder != null && this.Reminder.Enabled && this.Reminder.SoundWavFile != "")
					return true;

				if (this.RecurrenceState == RecurrenceState.Master)
				{
	                if (this.Reminder != null && this.Reminder.SoundWavFile == "")
	                    return false;

					if (this.RecurrencePattern != null && this.RecurrencePattern.Exceptions.Count > 0)
					{
						foreach (RecurrenceException recurrenceException in this.RecurrencePattern.Exceptions)
						{
							if (recurrenceException.Appointment.Reminder != null && recurrenceException.Appointment.Reminder.Enabled && recurrenceException.Appointment.Reminder.SoundWavFile != "")
								return true;
						}
					}
				}
				return false;
			}
		}

		internal ScheduleAppointment GetCloneOfAppointment()
		{
			// Returns whatever GetCurrent of a new occurrence enumerator over this pattern yields,
			// with no other step.
			RecurrencePatternOccurrenceEnumerator enumerator = new RecurrencePatternOccurrenceEnumerator(this.RecurrencePattern);
			return enumerator.GetCurrent();
		}

		internal DateTime GetReminderDateTime()
		{
			// MaxValue when there is no reminder, so such an appointment compares after any real
			// reminder time.
			if (this.Reminder != null)
				return this.Reminder.GetReminderDateTime();
			else
				return DateTime.MaxValue;
		}


		/// <summary>
		/// Holds a rectangle assigned from outside; setting it raises no notification.
		/// </summary>
		internal Rectangle ChildRectangle
		{
			get
			{
				return this.childRectangle;
			}
			set
			{
				if (this.childRectangle != value)
				{
					this.childRectangle = value;
				}
			}
		}

		internal void InvalidateRectangle()
		{
			if (this.Schedule != null)
				this.schedule.InvalidateRectangle(this.appointmentCollection, this, EditType.Change);
		}

		/// <summary>
		/// Indicates the description for the ScheduleAppointment.
		/// </summary>
		[Description("Indicates the description for the ScheduleAppointment.")]
		public string Description
		{
			get
			{
				return this.description;
			}
			set
			{
				// Unattached appointments store the value directly. Attached ones fire the
				// cancelable changing event, take the handler's proposed value, then either redraw
				// or report changed values depending on the Schedule's auto-save setting, and fire
				// the changed event.
				if (this.description != value)
				{
					if (this.Schedule != null)
					{
                        if (this.Schedule.CanChangeAppointment(AppointmentChange.Description))
                        {
                            AppointmentChangeCancelEventArgs e = new AppointmentChangeCancelEventArgs(this, AppointmentChange.Description, value);
                            schedule.FireAppointmentChanging(e);
                            if (!e.Cancel)
                            {
                                value = (string)e.ProposedValue;

                                this.description = value;
                                if (this.Schedule.AutoSaveOnPropertyChange(AppointmentChange.Description))
                                    InvalidateRectangle();
                                else
                                    ValuesChanged();
                                this.schedule.FireAppointmentChanged(this, AppointmentChange.Description);
                            }
                        }
					}
                    else
                        this.description = value;
				}
			}
		}

		internal void ValuesChanged()
		{
			if (this.Schedule != null)
				this.schedule.NotifyAppointmentsChanged();
		}

        /// <summary>
        /// Marks the Schedule's layout as changed and, when asked, rebuilds this appointment's
        /// occurrence layout; nothing happens without a Schedule.
        /// </summary>
        private void ApplyPropertyChanges(bool refreshOccurrenceLayout)
        {
            if (this.Schedule != null)
            {
                this.schedule.SetLayoutChanged();
                if (refreshOccurrenceLayout)
                    this.Schedule.RefreshOccurrenceLayout(this);
            }
        }


		internal void RefreshOccurrenceState()
		{
			if (this.Schedule != null)
				schedule.RefreshOccurrenceState(this, true);
		}

		/// <summary>
		/// The text displayed in the ScheduleAppointment.
		/// </summary>
		[Description("The text displayed in the ScheduleAppointment.")]
		public string Text
		{
			get
			{
				return this.text;
			}
			set
			{
				// Follows the same event sequence as Description, but an occurrence first becomes
				// an exception and the new text is dropped if that is cancelled.
				if (this.text != value)
				{
					if (this.Schedule != null)
					{
                        if (this.Schedule.CanChangeAppointment(AppointmentChange.Text))
                        {
                            if (this.recurrenceState == RecurrenceState.Occurrence)
                            {
                                if (!this.CreateException())
                                    return;
                            }

                            AppointmentChangeCancelEventArgs e = new AppointmentChangeCancelEventArgs(this, AppointmentChange.Text, value);
                            schedule.FireAppointmentChanging(e);
                            if (!e.Cancel)
                            {
                                value = (string)e.ProposedValue;

                                this.text = value;
                                if (this.Schedule.AutoSaveOnPropertyChange(AppointmentChange.Text))
                                    InvalidateRectangle();
                                else
                                    ValuesChanged();
                                // A master's text change marks the Schedule's reminder collection
                                // as changed.
                                if (recurrenceState == RecurrenceState.Master)
                                    schedule.reminderCollectionChanged = true;

                                this.schedule.FireAppointmentChanged(this, AppointmentChange.Text);
                            }
                        }

					}
					else
						this.text = value;
				}
			}
		}

		/// <summary>
		/// Indicates the background color of the border of an appointment
		/// </summary>
		[Description("Indicates the background color of the border of an appointment")]
		public Color BorderColor
		{
			get
			{
				return this.borderColor;
			}
			set
			{
				// Raises no changing or changed events; an occurrence becomes an exception and the
				// layout is rebuilt.
				if (this.borderColor != value)
				{
					if (this.recurrenceState == RecurrenceState.Occurrence)
					{
						if (!this.CreateException())
							return;
					}

					this.borderColor = value;
					this.ApplyPropertyChanges(true);
				}
			}
		}

		/// <summary>
		/// The duration for the ScheduleAppointment.
		/// </summary>
		[Description("The duration for the ScheduleAppointment.")]
		public TimeSpan Duration
		{
			get
			{
				try
				{
					// An end at or before the start reads as zero length, including the unset end
					// left by the start-only constructor.
					if (this.endTime <= this.startTime)
						return TimeSpan.Zero;

					this.duration = this.endTime.Subtract(this.startTime);

					return this.duration;
				}
				catch
				{
					return TimeSpan.Zero;
				}
			}
			set
			{
				// The end is moved to keep the start fixed: start 9:00 with 1:30 gives end 10:30.
				// No events fire, and the layout is flagged without rebuilding occurrences.
				if (this.duration != value)
				{
					if (this.recurrenceState == RecurrenceState.Occurrence)
					{
						if (!this.CreateException())
							return;
					}

					this.duration = value;
					this.endTime = this.startTime.AddTicks(this.duration.Ticks);
					this.ApplyPropertyChanges(false);
				}
			}
		}

		/// <summary>
		/// The Index of the ScheduleAppointment.
		/// </summary>
		public int Index
		{
			get
			{
				return this.index;
			}
		}

		/// <summary>
		/// The Key of the ScheduleAppointment.
		/// </summary>
        public string Key
		{
			get
			{
				return this.key;
			}
			set
			{
				this.key = value;;
			}
		}

		/// <summary>
		/// The data source row bound to the ScheduleAppointment.
		/// </summary>
		public object DataRow
		{
			get
			{
				// Lookup order: the bound row of an attached appointment, then the master's row
				// for an occurrence, then the CurrencyManager list at dataRowIndex when that index
				// is in range.
				if (this.Schedule != null && this.dataRow != null)
					return this.dataRow;

				if (this.recurrenceState == RecurrenceState.Occurrence && this.MasterAppointment != null)
					return this.MasterAppointment.DataRow;

				if (this.dataRowIndex >= 0 && this.Schedule != null && this.Schedule.CurrencyManager != null && this.dataRowIndex < this.Schedule.CurrencyManager.Count)
					return this.Schedule.CurrencyManager.List[this.dataRowIndex];

				return null;
			}
		}

		/// <summary>
		/// The image list index value of the first image displayed on the ScheduleAppointment.
		/// </summary>
		[Description("The image list index value of the first image displayed on the ScheduleAppointment.")]
		public int ImageIndex1
		{
			get
			{
				return this.imageIndex1;
			}
			set
			{
				// An occurrence becomes an exception before the index changes; the same pattern
				// holds for the other image indexes and Prefix.
				if (this.imageIndex1 != value)
				{
					if (this.recurrenceState == RecurrenceState.Occurrence)
					{
						if (!this.CreateException())
							return;
					}

					this.imageIndex1 = value;
					this.ApplyPropertyChanges(true);
				}
			}
		}

		/// <summary>
		/// The image list index value of the second image displayed on the ScheduleAppointment.
		/// </summary>
		[Description("The image list index value of the second image displayed on the ScheduleAppointment.")]
		public int ImageIndex2
		{
			get
			{
				return this.imageIndex2;
			}			
			set
			{
				if (this.imageIndex2 != value)
				{
					if (this.recurrenceState == RecurrenceState.Occurrence)
					{
						if (!this.CreateException())
							return;
					}

					this.imageIndex2 = value;
					this.ApplyPropertyChanges(true);
				}
			}
		}

		/// <summary>
		/// The prefix displayed in the ScheduleAppointment.
		/// </summary>
		[DefaultValue("")]
		public string Prefix
		{
			get
			{
				return this.prefix;
			}
			set
			{
				if (this.prefix != value)
				{
					if (this.recurrenceState == RecurrenceState.Occurrence)
					{
						if (!this.CreateException())
							return;
					}

					this.prefix = value;
					this.ApplyPropertyChanges(true);
				}
			}
		}

		/// <summary>
		/// The image list index value of the third image displayed on the ScheduleAppointment.
		/// </summary>
		[Description("The image list index value of the third image displayed on the ScheduleAppointment.")]
		public int ImageIndex3
		{
			get
			{
				return this.imageIndex3;
			}
			set
			{
				if (this.imageIndex3 != value)
				{
					if (this.recurrenceState == RecurrenceState.Occurrence)
					{
						if (!this.CreateException())
							return;
					}

					this.imageIndex3 = value;
					this.ApplyPropertyChanges(true);
				}
			}
		}

		/// <summary>
		/// The image list index value of the forth image displayed on the ScheduleAppointment.
		/// </summary>
		[Description("The image list index value of the forth image displayed on the ScheduleAppointment.")]
		public int ImageIndex4
		{
			get
			{
				return this.imageIndex4;
			}
			set
			{
				if (this.imageIndex4 != value)
				{
					if (this.recurrenceState == RecurrenceState.Occurrence)
					{
						if (!this.CreateException())
							return;
					}


					this.imageIndex4 = value;
					this.ApplyPropertyChanges(true);
				}
			}
		}

		/// <summary>
		/// day is compared as a midnight date. On a later day the appointment still covers, it
		/// starts at midnight: 22:00 Monday to 02:00 Tuesday gives 0:00 for Tuesday and 22:00 for
		/// Monday.
		/// </summary>
		internal TimeSpan GetStartTimeOfDay(DateTime day)
		{
			if (this.startTime.Date < day && this.endTime >= day)
				return new TimeSpan(0, 0, 0);

			return this.startTime.TimeOfDay;
		}

		/// <summary>
		/// For 22:00 Monday to 02:00 Tuesday, Monday gives 24h minus 22h, which is 2h, Tuesday
		/// gives the end's time of day, 2h, and a day in between gives 24h. Any other day also
		/// gives 24h, so callers pass only days inside the span.
		/// </summary>
		internal TimeSpan GetDurationOnDay(DateTime day)
		{
			if (this.startTime.Date == day)
			{
				if (this.endTime.Date == day)
					return this.Duration;
				else
				{
					TimeSpan duration = new TimeSpan(24, 0, 0);
					return duration.Subtract(this.startTime.TimeOfDay);
				}
			}
			else if (this.endTime.Date == day)
				return this.endTime.TimeOfDay;
			else
				return new TimeSpan(24, 0, 0);
		}

		/// <summary>
		/// Specifies whether the ScheduleAppointment is an all-day event.
		/// </summary>
		[Description("Specifies whether the ScheduleAppointment is an all-day event.")]
		public bool AllDayEvent
		{
			get
			{
				// Counts as all-day only when the flag is set and both times fall on midnight.
				if (this.allDayEvent == true)
				{
					if (this.startTime.TimeOfDay != TimeSpan.Zero || this.endTime.TimeOfDay != TimeSpan.Zero)
						return false;
					else
						return true;
				}
				else
					return false;
			}
			set
			{
				// Setting true always runs, so the times are normalized again even when the
				// appointment already reads as all-day.
				if (this.AllDayEvent != value || true == value)
				{
					if (this.recurrenceState == RecurrenceState.Occurrence)
					{
						if (!this.CreateException())
							return;
					}

					this.allDayEvent = value;

					if (this.allDayEvent == true)
					{
						// The start drops to midnight. An end with a time of day moves to the next
						// midnight, so 9:00 Monday to 10:00 Tuesday becomes Monday to Wednesday;
						// an end equal to the start or left unset becomes one day after the start.
						this.startTime = this.startTime.Date;

						if (this.EndTime.TimeOfDay != TimeSpan.Zero)
							this.endTime = this.endTime.Date.AddDays(1);
						else if (this.EndTime == this.startTime)
							this.endTime = this.endTime.Date.AddDays(1);
						else if (this.EndTime == DateTime.MinValue)
							this.endTime = this.startTime.Date.AddDays(1);
					}
					else			
					{
						// Leaving all-day gives the appointment one MinuteInterval of the
						// Schedule, or 30 minutes when unattached.
						if (this.Schedule != null)
							this.endTime = this.startTime.AddMinutes(this.Schedule.MinuteInterval);
						else
							this.endTime = this.startTime.AddMinutes(30);
					}
				}
			}
		}

		/// <summary>
		/// Contains data about the control.
		/// </summary>
		[Browsable(false)]
		public object Tag
		{
			get
			{
				return this.tag;
			}
			set
			{
				// Compares references; an occurrence becomes an exception before the tag changes.
				if (this.tag != value)
				{
					if (this.recurrenceState == RecurrenceState.Occurrence)
					{
						if (!this.CreateException())
							return;
					}

					this.tag = value;
				}
			}
		}

        /// <summary>
        /// Assigns fields directly with no events; an end of MinValue keeps the current end.
        /// </summary>
        internal void InitializerValues(DateTime start, DateTime end, string text, object customObject, string description)
        {
            this.startTime = start;
            if (end != DateTime.MinValue)
                this.endTime = end;
            this.text = text;
            this.customObject = customObject;
            this.description = description;
        }

		internal void InitializerDate(DateTime start, DateTime end, object owner)
		{
			this.InitializerDate(start, end, owner, true);
		}

		internal void InitializerDate(DateTime start, DateTime end, object owner, bool applyNewOwner)
		{
			// An end before the start is rejected; equal times are allowed.
			if (end < start)
				throw new InvalidOperationException();

			// Returns when the times and owner already match, so no events fire for an unchanged
			// move.
			if (this.startTime == start && this.endTime == end && customObject == owner)
				return;

			if (this.recurrenceState == RecurrenceState.Occurrence)
			{
				if (!this.CreateException())
					return;
			}

			AppointmentChange change = AppointmentChange.StartTimeEndTime;
			// The original length is kept: when the handler proposes a new start, the end follows
			// it, so 9:00–10:00 with a proposed 9:30 becomes 9:30–10:30.
			TimeSpan span = end.Subtract(start);

			AppointmentChangeCancelEventArgs e = new AppointmentChangeCancelEventArgs(this, change, start);
			this.OnBeforeAppointmentChanges(e);

			if (!e.Cancel)
			{
				// Move passes false here, so the owner changes only through the overload that
				// applies it, and only when the change is not cancelled.
				if (applyNewOwner)
					this.customObject = owner;

				start = (DateTime)e.ProposedValue;
				end = start.Add(span);

				// A move to another date marks the Schedule's reminder collection as changed.
				if (start.Date != this.startTime.Date && this.Schedule != null)
					this.schedule.reminderCollectionChanged = true;

				this.startTime = start;
				this.endTime = end;
				// A series starts at its master's time of day.
				if (this.recurrenceState == RecurrenceState.Master && this.recurrencePattern != null)
					this.recurrencePattern.StartTime = start.TimeOfDay;

				if (this.Schedule != null)
				{
					// Any one of the start, end or owner auto-save settings causes a redraw;
					// otherwise changed values are reported.
					if (this.Schedule.AutoSaveOnPropertyChange(AppointmentChange.StartTime) || this.Schedule.AutoSaveOnPropertyChange(AppointmentChange.EndTime) || this.Schedule.AutoSaveOnPropertyChange(AppointmentChange.Owner))
						this.InvalidateRectangle();
					else
						ValuesChanged();
				}

				this.NotifyAppointmentChanges(change);
			}
		}

		/// <summary>
		/// Moves the ScheduleAppointment.
		/// </summary>
		/// <param name="startTime"></param>
		/// <param name="endTime"></param>
		public void Move(DateTime startTime, DateTime endTime)
		{
			// Keeps the current owner and goes through the same checks and events as
			// InitializerDate.
			this.InitializerDate(startTime, endTime, this.customObject, false);
		}

		internal void SaveCurrentDateValues(DateTime date)
		{
			this.oldStartTime = this.startTime;
			this.oldEndTime = this.endTime;
			this.oldDuration = this.duration;
			this.oldOwner = this.customObject;
			// For an appointment at 10:15 measured against a reference time of 10:00, the offset
			// is 15 minutes, which MoveDateValues adds back to the new date.
			this.timeSpan = this.startTime.TimeOfDay.Subtract(date.TimeOfDay);
		}

		internal void RestoreDateValues(bool restoreReminderException)
		{
			// Fields are put back directly, so no changing or changed events fire.
			this.startTime = this.oldStartTime;
			this.endTime = this.oldEndTime;
			this.duration = this.oldDuration;
			this.customObject = this.oldOwner;

            // When asked, an exception whose reminder CreateException disabled gets the flag
            // cleared and its entry removed from the pattern's exceptions.
            if (restoreReminderException && this.recurrenceState == RecurrenceState.Exception && reminderDisabled)
            {
                reminderDisabled = false;
                this.RecurrencePattern.Exceptions.Remove(this.Exception);
            }
		}

		internal void MoveDateValues(DateTime newDate, TimeSpan duration, bool allowChangeDay)
		{
			if (this.recurrenceState == RecurrenceState.Occurrence)
			{
				if (!this.CreateException())
					return;
			}

			// With a day change allowed the saved offset is added, so 14:00 plus 15 minutes gives
			// 14:15; otherwise the new date is used as the start exactly.
			if (allowChangeDay == true)
				this.startTime = newDate.Add(this.timeSpan);
			else
				this.startTime = newDate;

			this.duration = duration;
			this.endTime = this.startTime.Add(duration);
		}

		/// <summary>
		/// The end time for the ScheduleAppointment.
		/// </summary>
		[Description("The end time for the ScheduleAppointment.")]
		public DateTime EndTime
		{
			get
			{
				return this.endTime;
			}			set
			{
				// When attached, the change must pass CanChangeAppointment, exception creation and
				// the changing event, and the handler's proposed value is stored; the start stays
				// fixed and the duration follows.
				if (this.endTime == value)
					return;
				if (this.Schedule != null)
				{
					if (!this.Schedule.CanChangeAppointment(AppointmentChange.EndTime))
						return;
					if (this.recurrenceState == RecurrenceState.Occurrence && !this.CreateException())
						return;
					AppointmentChangeCancelEventArgs e = new AppointmentChangeCancelEventArgs(this, AppointmentChange.EndTime, value);
					this.schedule.FireAppointmentChanging(e);
					if (e.Cancel)
						return;
					this.endTime = (DateTime)e.ProposedValue;
					this.duration = this.endTime.Subtract(this.startTime);
					this.schedule.appointmentsLayoutDirty = true;
					if (this.Schedule.AutoSaveOnPropertyChange(AppointmentChange.EndTime))
						InvalidateRectangle();
					else
						ValuesChanged();
					this.schedule.FireAppointmentChanged(this, AppointmentChange.EndTime);
				}
				else
				{
					// Unattached appointments take the value without an ordering check; an end
					// before the start leaves Duration reading zero.
					this.endTime = value;
					this.duration = this.endTime.Subtract(this.startTime);
				}
			}
		}

		/// <summary>
		/// The owner of the ScheduleAppointment.
		/// </summary>
		public object Owner
		{
			get
			{
				return this.customObject;
			}
			set
			{
				// From null, any non-null value counts as a change; otherwise Equals decides, so
				// an equal but distinct object is treated as no change.
				if ((this.customObject != value && this.customObject == null) || (this.customObject != null && !this.customObject.Equals(value)))
				{
					if (this.Schedule != null)
					{
                        if (!this.Schedule.CanChangeAppointment(AppointmentChange.Owner))
                            return;
                    }

					if (this.recurrenceState == RecurrenceState.Occurrence)
					{
						if (!this.CreateException())
							return;
					}

					AppointmentChangeCancelEventArgs e = new AppointmentChangeCancelEventArgs(this, AppointmentChange.Owner, value);
					this.OnBeforeAppointmentChanges(e);

					if (!e.Cancel)
					{
						value = e.ProposedValue;
						this.customObject = value;
						
						if (this.Schedule != null)
						{
							// An owner change always marks the reminder collection as changed, and
							// the changed event fires only when attached.
							this.schedule.reminderCollectionChanged = true;

							if (this.Schedule != null && this.Schedule.AutoSaveOnPropertyChange(AppointmentChange.Owner))
								this.InvalidateRectangle();
							else
								ValuesChanged();

							this.NotifyAppointmentChanges(AppointmentChange.Owner);
						}
					}
				}
			}
		}

        /// <summary>
        /// Both helpers do nothing without a Schedule, so unattached edits apply without events.
        /// </summary>
        internal void OnBeforeAppointmentChanges(AppointmentChangeCancelEventArgs e)
        {
            if (this.Schedule != null)
                schedule.FireAppointmentChanging(e);
        }

        internal void NotifyAppointmentChanges(AppointmentChange change)
        {
            if (this.Schedule != null)
                schedule.FireAppointmentChanged(this, change);
        }
		
		/// <summary>
		/// Indicates the start time of the appointment.
		/// </summary>
		[Description("Indicates the start time of the appointment.")]
		public DateTime StartTime
		{
			get
			{
				return this.startTime;
			}			set
			{
				// Mirrors the EndTime setter with the end held fixed, so the duration changes:
				// 9:00–10:00 with start set to 9:30 gives 30 minutes.
				if (this.startTime == value)
					return;
				if (this.Schedule != null)
				{
					if (!this.Schedule.CanChangeAppointment(AppointmentChange.StartTime))
						return;
					if (this.recurrenceState == RecurrenceState.Occurrence && !this.CreateException())
						return;
					AppointmentChangeCancelEventArgs e = new AppointmentChangeCancelEventArgs(this, AppointmentChange.StartTime, value);
					this.schedule.FireAppointmentChanging(e);
					if (e.Cancel)
						return;
					this.startTime = (DateTime)e.ProposedValue;
					this.duration = this.endTime.Subtract(this.startTime);
					this.schedule.appointmentsLayoutDirty = true;
					if (this.Schedule.AutoSaveOnPropertyChange(AppointmentChange.StartTime))
						InvalidateRectangle();
					else
						ValuesChanged();
					this.schedule.FireAppointmentChanged(this, AppointmentChange.StartTime);
				}
				else
				{
					this.startTime = value;
					this.duration = this.endTime.Subtract(this.startTime);
				}
			}
		}

		#endregion

		#region Value Methods

		/// <summary>
		/// Sets the value of a field.
		/// </summary>
		/// <param name="field"></param>
		/// <param name="value"></param>
		public void SetValue(ScheduleField field, object value)
		{
			// A local values array takes priority and is written with no exception creation and no
			// redraw; without the array or a Schedule, the value is not stored.
			if (this.values != null)
				this.values[field.Index] = value;
			else
			{
				if (this.Schedule != null)
				{
					if (this.recurrenceState == RecurrenceState.Occurrence)
					{
						if (!this.CreateException())
							return;
					}

					this.Schedule.SetValue(this, field, value);
					this.schedule.InvalidateRectangle(this.appointmentCollection, this, EditType.Change);
				}
			}
		}

		/// <summary>
		/// Sets the value of a field.
		/// </summary>
		/// <param name="fieldIndex"></param>
		/// <param name="value"></param>
        public void SetValue(int fieldIndex, object value)
		{
			if (this.values != null)
				this.values[fieldIndex] = value;
			else
			{
				if (this.Schedule != null)
				{
					if (this.recurrenceState == RecurrenceState.Occurrence)
					{
						if (!this.CreateException())
							return;
					}

					this.Schedule.SetValue(this, fieldIndex, value);
					this.schedule.InvalidateRectangle(this.appointmentCollection, this, EditType.Change);
				}
			}			
		}

		/// <summary>
		/// Sets the value of a field.
		/// </summary>
		/// <param name="fieldKey"></param>
		/// <param name="value"></param>
		public void SetValue(string fieldKey, object value)
		{
			// Even with a local array, a Schedule is needed to turn the key into a field index.
			if (this.values != null)
				this.values[this.Schedule.Fields[fieldKey].Index] = value;
			else
			{
				if (this.Schedule != null)
				{
					if (this.recurrenceState == RecurrenceState.Occurrence)
					{
						if (!this.CreateException())
							return;
					}

					this.Schedule.SetValue(this, fieldKey, value);
					this.schedule.InvalidateRectangle(this.appointmentCollection, this, EditType.Change);
				}
			}
		}

		/// <summary>
		/// Gets the value of a field.
		/// </summary>
		/// <param name="field"></param>
		public object GetValue(ScheduleField field)
		{
			// Lookup order: the local array, then the master for an occurrence, then the Schedule,
			// otherwise null.
			if (this.values != null)
				return this.values[field.Index];
			else
			{
				if (this.recurrenceState == RecurrenceState.Occurrence && this.MasterAppointment != null)
					return this.masterAppointment.GetValue(field);

				if (this.Schedule != null)
					return this.Schedule.GetValue(this, field);
			}
			return null;
		}

		/// <summary>
		/// Gets the value of a field.
		/// </summary>
		/// <param name="fieldKey"></param>
		public object GetValue(string fieldKey)
		{
			// Without a Schedule this returns null even when a local array exists, because the key
			// cannot be mapped to an index.
			if (this.Schedule != null)
			{
				if (this.values != null)
					return this.values[this.Schedule.Fields[fieldKey].Index];

				if (this.recurrenceState == RecurrenceState.Occurrence && this.MasterAppointment != null)
					return this.masterAppointment.GetValue(fieldKey);

				return this.Schedule.GetValue(this, fieldKey);
			}
			return null;
		}

		/// <summary>
		/// Gets the value of a field.
		/// </summary>
		/// <param name="fieldIndex"></param>
		public object GetValue(int fieldIndex)
		{
			if (this.values != null)
				return this.values[fieldIndex];
			else
			{
				if (this.recurrenceState == RecurrenceState.Occurrence && this.MasterAppointment != null)
					return this.masterAppointment.GetValue(fieldIndex);

				if (this.Schedule != null)
					return this.Schedule.GetValue(this, fieldIndex);
			}
			return null;
		}

        /// <summary>
        /// One slot per field, addressed by the field's Index; a null collection leaves the current
        /// array in place.
        /// </summary>
        internal void SetValuesSize(ScheduleFieldCollection fields)
        {
            if (fields != null)
                this.values = new object[fields.Count];
        }

		internal void RemoveValues()
		{
			this.values = null;
		}

		internal bool HasValues
		{
			get
			{
				return this.values != null;
			}
		}

		internal bool CreateException()
		{
			// Does nothing and reports success when an exception already exists, so repeated edits
			// to one occurrence create it only once.
			if (this.exception == null)
			{
				RecurrenceException recurrenceException = new RecurrenceException(this, this.RecurrencePattern, this.StartTime.Date);
                recurrenceException.disableReminder = this.disableOccurrenceReminder;
				bool cancel = false;

				// The exception is added to the pattern before the Schedule is asked; a true
				// result from the Schedule means the request was cancelled.
				if (this.Schedule != null)
				{
					this.exception = recurrenceException;
					this.RecurrencePattern.Exceptions.Add(this.exception);
					cancel = this.Schedule.CreateRecurrenceException(this, true);
				}

				if (cancel == false)
				{
					if (this.Schedule != null)
					{
                        // Depending on a Schedule option, the new exception's reminder is marked
                        // disabled, which RestoreDateValues can later undo.
                        if (this.Schedule.DisableReminderOnOccurrenceException == true)
                            this.reminderDisabled = true;
                        
                        this.Schedule.RefreshMasterAppointmentLayout(this);
					}
				}
				else
				{
					// On cancel the registration is removed, the appointment stays an occurrence,
					// and false tells the calling setter to drop the edit.
					this.recurrenceState = RecurrenceState.Occurrence;
					this.RecurrencePattern.Exceptions.Remove(this.exception);
					this.exception = null;
					return false;
				}
			}
			// Without a Schedule no exception is recorded, yet the call still returns true.
			return true;
		}

        internal RecurrenceException Exception
        {
            get
            {
                return this.exception;
            }
        }

		/// <summary>
		/// Assigns the exception directly, without touching the pattern's list or the recurrence
		/// state.
		/// </summary>
		internal void SetException(RecurrenceException exception)
		{
			this.exception = exception;
		}

		/// <summary>
		/// Deletes the ScheduleAppointment.
		/// </summary>
		public void Delete()
		{
			// Occurrences and exceptions are handed to the Schedule for removal and never reach
			// the collection code below.
			if (this.recurrenceState == RecurrenceState.Exception || this.RecurrenceState == RecurrenceState.Occurrence)
			{
				if (this.Schedule != null)
					this.Schedule.RemoveRecurrentAppointment(this);

				return;
			}

			// Deleting a master clears its pattern's exceptions and marks the reminder collection
			// as changed.
			if (this.recurrenceState == RecurrenceState.Master && this.recurrencePattern != null)
			{
				this.RecurrencePattern.Exceptions.Clear();
				if (this.Schedule != null)
					this.schedule.reminderCollectionChanged = true;
			}

			if (this.Schedule != null)
			{
				// An appointment in the Schedule's own list is removed from it; one in another
				// collection is removed only when the Schedule's RemoveOccurance agrees, and that
				// step is skipped while the collection is clearing itself.
				if (this.Schedule.Appointments.Contains(this))
					this.Schedule.Appointments.Remove(this);
				else if (this.appointmentCollection != null)
				{
					if (this.appointmentCollection.isClearing == false)
					{
						if (this.Schedule.RemoveOccurance(this) == true)
						{
							this.appointmentCollection.Remove(this);
						}
					}
				}
			}
		}

		#endregion
	}
}
