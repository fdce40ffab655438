/*
 * Holds the reminder settings of one ScheduleAppointment: whether it is on, how far before the
 * start it fires, and any snooze time. It computes when the reminder is due from these settings
 * and the appointment's start. Changes to enabled or interval go through the appointment's
 * cancelable before-change event, then ApplyChanges and a change notification. The XML layout
 * stores only values that differ from the constructor defaults, which HasChanges reports as well.
 */
using System;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.Schedule
{
  public class Reminder : IJanusXmlLayoutsSupport
  {
    internal ScheduleAppointment appointment;
    private bool occurrence;
    private DateTime snoozedDateTime;
    internal bool enabled;
    private bool snoozed;
    private TimeSpan snoozedInterval;
    private TimeSpan reminderInterval;
    private string soundWavFile = string.Empty;
    // Set once the reminder has been shown for its time; cleared when it is due again.
    private bool fired;

    internal void SetFired(bool fired)
    {
      this.fired = fired;
    }

    /// <summary>An enabled reminder that has not yet been shown.</summary>
    internal bool IsActive()
    {
      return this.enabled && !this.fired;
    }

    /// <summary>The reminder is on and not turned off on the occurrence it belongs to.</summary>
    internal bool IsReminderEnabled
    {
      get { return this.enabled && (this.appointment == null || !this.appointment.reminderDisabled); }
    }

    /// <summary>A new reminder of an appointment starts with the defaults its layout omits: off, 15 minutes ahead, 5 minute snooze.</summary>
    internal Reminder(ScheduleAppointment appointment)
    {
      this.appointment = appointment;
      this.reminderInterval = new TimeSpan(0, 15, 0);
      this.snoozedInterval = new TimeSpan(0, 5, 0);
      this.occurrence = true;
      // DateTime.MaxValue marks no snooze time; Serialize and HasChanges compare against it.
      this.snoozedDateTime = DateTime.MaxValue;
    }

    /// <summary>The wave file played when the reminder is due; empty plays none.</summary>
    public string SoundWavFile
    {
      get
      {
        return this.soundWavFile;
      }
      set
      {
        this.soundWavFile = value == null ? string.Empty : value;
      }
    }

    string IJanusXmlLayoutsSupport.Identifier
    {
      get
      {
        return (string) null;
      }
    }

    bool IJanusXmlLayoutsSupport.IsCollection
    {
      get
      {
        return false;
      }
    }

    void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
    {
      // Missing entries fall back to the same defaults the constructor uses, so a reminder written
      // with only defaults reads back unchanged.
      this.enabled = (bool) JanusLayoutReader.GetPropertyValue(info, "Enabled", typeof (bool), false);
      this.reminderInterval = (TimeSpan) JanusLayoutReader.GetPropertyValue(info, "SnoozedInterval", typeof (TimeSpan), new TimeSpan(0, 15, 0));
      this.snoozedInterval = (TimeSpan) JanusLayoutReader.GetPropertyValue(info, "ReminderInterval", typeof (TimeSpan), new TimeSpan(0, 5, 0));
      this.occurrence = (bool) JanusLayoutReader.GetPropertyValue(info, "Occurrence", typeof (bool), true);
      // Snooze state is read only when Occurrence is true; otherwise the snooze fields keep their
      // current values.
      if (!this.occurrence)
        return;
      this.snoozed = (bool) JanusLayoutReader.GetPropertyValue(info, "Snoozed", typeof (bool), false);
      this.snoozedDateTime = (DateTime) JanusLayoutReader.GetPropertyValue(info, "SnoozedDateTime", typeof (DateTime), DateTime.MaxValue);
    }

    void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
    {
      // Writes only values that differ from the defaults, under the same keys Deserialize reads.
      if (this.enabled)
        info.AddValue("Enabled", this.enabled);
      if (this.reminderInterval != new TimeSpan(0, 15, 0))
        info.AddValue("SnoozedInterval", this.reminderInterval);
      if (this.snoozedInterval != new TimeSpan(0, 5, 0))
        info.AddValue("ReminderInterval", this.snoozedInterval);
      if (!this.occurrence)
        info.AddValue("Occurrence", this.occurrence);
      if (!this.occurrence)
        return;
      if (this.snoozed)
        info.AddValue("Snoozed", this.snoozed);
      if (!(this.snoozedDateTime != DateTime.MaxValue))
        return;
      info.AddValue("SnoozedDateTime", this.snoozedDateTime);
    }

    private void OnChanged(bool recurrenceDimension, bool collection)
    {
      this.appointment.ApplyChanges(recurrenceDimension, collection);
    }

    /// <summary>
    /// True when Serialize would write anything, so the result follows the same checks in the same
    /// order.
    /// </summary>
    internal bool HasChanges()
    {
      if (this.enabled)
        return true;
      if (this.reminderInterval != new TimeSpan(0, 15, 0))
        return true;
      if (this.snoozedInterval != new TimeSpan(0, 5, 0))
        return true;
      if (!this.occurrence)
        return true;
      if (this.occurrence)
      {
        if (this.snoozed)
          return true;
        if (this.snoozedDateTime != DateTime.MaxValue)
          return true;
      }
      return false;
    }

    public ScheduleAppointment Appointment
    {
      get
      {
        return this.appointment;
      }
    }

    internal Reminder CloneWithoutAppointment()
    {
      // A shallow copy is enough, as every other field is a value type or a string. With the
      // appointment cleared, IsReminderEnabled depends on enabled alone.
      Reminder local = (Reminder) this.MemberwiseClone();
      local.appointment = null;
      return local;
    }

    public void Snooze()
    {
      this.snoozed = true;
      // For example, a 5-minute snooze at 10:00 sets 10:05, which GetReminderDateTime then returns
      // in place of the start-based time.
      this.snoozedDateTime = DateTime.Now.Add(this.snoozedInterval);
      this.OnChanged(true, true);
    }

    internal bool IsOccurrence
    {
      get
      {
        return this.occurrence;
      }
      set
      {
        if (this.occurrence == value)
          return;
        this.occurrence = value;
      }
    }

    internal DateTime SnoozedDateTime
    {
      get
      {
        return this.snoozedDateTime;
      }
      set
      {
        this.snoozedDateTime = value;
      }
    }

    public DateTime GetReminderDateTime()
    {
      if (this.snoozed)
        return this.snoozedDateTime;
      // An unsnoozed reminder fires reminderInterval before startTime; for example a 15 minute lead on a
      // 9:00 value gives 8:45.
      return this.appointment.startTime - this.reminderInterval;
    }

    /// <summary>
    /// When a reminder that would already have fired is turned off on a recurring appointment, the
    /// time is passed to the recurrence pattern and the change is reported as not spanning the
    /// whole series. It does this only when that time is not before the pattern's ModifiedDate value.
    /// </summary>
    private bool ApplyToRecurrence()
    {
      DateTime dateTime = this.appointment.StartTime - this.ReminderInterval;
      // For example, a 9:00 start with a 15-minute lead gives 8:45. At 10:00 with ModifiedDate
      // 8:00, ModifiedDate becomes 8:45 and the method returns false; if 8:45 were still ahead, it
      // returns true.
      if (!(dateTime <= DateTime.Now) || !(dateTime >= this.appointment.RecurrencePattern.ModifiedDate))
        return true;
      this.appointment.RecurrencePattern.ModifiedDate = dateTime;
      return false;
    }

    public bool Enabled
    {
      get
      {
        return this.enabled;
      }
      set
      {
        if (this.enabled == value)
          return;
        // Handlers of the before-change event can cancel the change, and then the flag is left as
        // it was.
        AppointmentChangeCancelEventArgs e = new AppointmentChangeCancelEventArgs(this.appointment, AppointmentChange.ReminderEnabled, value);
        this.appointment.OnBeforeAppointmentChanges(e);
        if (e.Cancel)
          return;
        this.enabled = value;
        bool recurrenceDimension = true;
        // Only turning the reminder off on a recurring appointment can narrow the change. Anything
        // other than an occurrence is reported as series-wide anyway.
        if (!value && this.appointment.IsRecurring)
          recurrenceDimension = this.ApplyToRecurrence();
        if (this.appointment.recurrenceState != RecurrenceState.Occurrence)
          recurrenceDimension = true;
        this.OnChanged(recurrenceDimension, false);
        // Any snooze is dropped after ApplyChanges runs and before listeners hear about the
        // change.
        this.snoozed = false;
        this.appointment.NotifyAppointmentChanges(AppointmentChange.ReminderEnabled);
      }
    }

    public bool Snoozed
    {
      get
      {
        return this.snoozed;
      }
    }

    public TimeSpan SnoozedInterval
    {
      get
      {
        return this.snoozedInterval;
      }
      set
      {
        if (this.snoozedInterval == value)
          return;
        this.snoozedInterval = value;
        // Unlike the other setters, this one raises no before-change event and cannot be canceled.
        this.OnChanged(true, true);
      }
    }

    public TimeSpan ReminderInterval
    {
      get
      {
        return this.reminderInterval;
      }
      set
      {
        if (this.reminderInterval == value)
          return;
        AppointmentChangeCancelEventArgs e = new AppointmentChangeCancelEventArgs(this.appointment, AppointmentChange.ReminderInterval, value);
        this.appointment.OnBeforeAppointmentChanges(e);
        if (e.Cancel)
          return;
        // The stored value is the event's ProposedValue, so a handler can replace the interval
        // before it is applied.
        TimeSpan timeSpan = (TimeSpan) e.ProposedValue;
        this.reminderInterval = timeSpan;
        this.OnChanged(true, false);
        this.appointment.NotifyAppointmentChanges(AppointmentChange.ReminderInterval);
      }
    }
  }
}
