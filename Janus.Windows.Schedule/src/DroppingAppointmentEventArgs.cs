using System;

namespace Janus.Windows.Schedule
{
	/// <summary>
	/// Represents a set of arguments that are used to notify clients that a schedule appointment is being dragged and dropped.
	/// </summary>
	public class DroppingAppointmentEventArgs : EventArgs
	{
		/// <summary>
		/// Handlers read the appointment, proposed times and owner only; the constructor is
		/// internal, so these values are fixed when the control raises the event.
		/// </summary>
		private ScheduleAppointment _appointment;
		private DateTime _newStart = DateTime.MinValue;
		private DateTime _newEnd = DateTime.MinValue;
		private object _newOwner = null;
		private bool _cancel = false;
		
		/// <summary>
		/// Argument order is start then end, while the body assigns end first; the order of
		/// assignment has no effect, but callers must pass the start before the end.
		/// </summary>
		internal DroppingAppointmentEventArgs(
			ScheduleAppointment app, DateTime newStart, DateTime newEnd, object newOwner)
		{
			_appointment = app;
			_newEnd = newEnd;
			_newStart = newStart;
			_newOwner = newOwner;
		}

		/// <summary>
		/// Gets the proposed start time of appointment.
		/// </summary>
		public DateTime ProposedStartTime
		{
			get
			{ 
				return _newStart;
			}
		}

		/// <summary>
		/// Gets the proposed end time of appoinment.
		/// </summary>
		public DateTime ProposedEndTime
		{
			get
			{
				return _newEnd;
			}
		}

		/// <summary>
		/// Gets the proposed owner of appointment.
		/// </summary>
		public object ProposedOwner
		{
			get
			{
				return _newOwner;
			}
		}

		/// <summary>
		/// Gets the schedule appointment.
		/// </summary>
		public ScheduleAppointment Appointment
		{
			get 
			{ 
				return _appointment;
			}
		}

		/// <summary>
		/// Gets or sets a value determining whether to cancel the event.
		/// </summary>
		public bool Cancel
		{
			// Handlers set this to true to veto the drop; it starts false, so a handler that does
			// nothing lets the drop go ahead.
			get 
			{ 
				return _cancel;
			}
			set 
			{ 
				_cancel = value;
			}
		}
	}

    /// <summary>
    /// Represents a set of arguments that are used to notify clients that a new schedule appointment
    /// has been added to the scheduler.
    /// </summary>
    public class AddAppointmentEventArgs : EventArgs
    {
        private AddAction _addAction;
        private ScheduleAppointment _newAppointment;
        private bool _cancel = false;

        /// <summary>
        /// The AddAction tells handlers how the appointment was created, so one handler can react
        /// differently per source.
        /// </summary>
        internal AddAppointmentEventArgs(ScheduleAppointment app, AddAction addAction)
        {
            _newAppointment = app;
            _addAction = addAction;
        }

        /// <summary>
        /// Gets the action taken to add an appointment to the Schedule.
        /// </summary>
        public AddAction AddAction 
        {
            get
            {
                return _addAction;
            }
        }

        /// <summary>
        /// Gets the new schedule appointment.
        /// </summary>
        public ScheduleAppointment Appointment
        {
            get
            {
                return _newAppointment;
            }
        }

        /// <summary>
        /// Gets or sets a value determining whether to cancel the event.
        /// </summary>
        public bool Cancel
        {
            // Set to true to stop the appointment from being added; the default false lets the add
            // proceed.
            get {
                return _cancel;
            }
            set {
                _cancel = value;
            }
        }
    }

    /// <summary>
    /// Represents a set of arguments that are used to notify clients that an appointment 
    /// has been copied to another appointment in the scheduler.
    /// </summary>
	public class AppointmentCopiedEventArgs : EventArgs
	{
        private ScheduleAppointment _sourceApp;
        private ScheduleAppointment _copyApp;

        /// <summary>
        /// Both references are kept as given; handlers see the same appointment objects the
        /// scheduler holds, so changes made through them reach those objects.
        /// </summary>
        internal AppointmentCopiedEventArgs(ScheduleAppointment sourceApp, ScheduleAppointment copyApp)
        {
            _sourceApp = sourceApp;
            _copyApp = copyApp;
        }

        /// <summary>
        /// Gets the schedule appointment that is copied.
        /// </summary>
        public ScheduleAppointment SourceAppointment
        {
            get 
            {
                return _sourceApp;
            }
        }

        /// <summary>
        /// Gets the new copy schedule.
        /// </summary>
        public ScheduleAppointment CopyAppointment
        {
            get 
            {
                return _copyApp;
            }
        }
	}

    /// <summary>
    /// Represents a set of arguments that are used to notify clients that an appointment 
    /// has been copied to another appointment in the scheduler and give the clients the chance
    /// to cancel the action.
    /// </summary>
    public class AppointmentCopiedCancelEventArgs : AppointmentCopiedEventArgs
    {
        private bool _cancel = false;

        /// <summary>
        /// Only adds the Cancel flag; source and copy are stored by the base class.
        /// </summary>
        internal AppointmentCopiedCancelEventArgs(ScheduleAppointment sourceApp, ScheduleAppointment copyApp)
            : base(sourceApp, copyApp)
        {
            // Empty constructor-do nothing.
        }

        /// <summary>
        /// Gets or sets a value determining whether to cancel the event.
        /// </summary>
        public bool Cancel
        {
            get 
            {
                return _cancel;
            }
            set 
            {
                _cancel = value;
            } 
        }
    }

    /// <summary>
    /// Represents a set of arguments that are used to notify clients that an appointment's property
    /// has been changed.
    /// </summary>
	public class AppointmentChangeEventArgs : EventArgs
	{
        private ScheduleAppointment _appointment;
        private AppointmentChange _propertyChanged;

        /// <summary>
        /// Carries no old or new value, only which property changed, so handlers must read the
        /// current state from the appointment itself.
        /// </summary>
        internal AppointmentChangeEventArgs(ScheduleAppointment app, AppointmentChange propertyChanged)
        {
            _appointment = app;
            _propertyChanged = propertyChanged;
        }

        /// <summary>
        /// Gets the schedule appointment.
        /// </summary>
        public ScheduleAppointment Appointment
        {
            get 
            {
                return _appointment;
            }
        }

        /// <summary>
        /// Gets a value determining which schedule appointment property is changed.
        /// </summary>
        public AppointmentChange PropertyChanged
        {
            get
            {
                return _propertyChanged;
            }
        }
	}

    /// <summary>
    /// Represents a set of arguments that are used to notify clients that an appointment's property
    /// has been changed and give the clients the chance to cancel the action.
    /// </summary>
    public class AppointmentChangeCancelEventArgs : EventArgs
    {
        private object _newValue;
        private ScheduleAppointment _appointment;
        private AppointmentChange _propertyChanged;
        private bool _cancel = false;

        /// <summary>
        /// Unlike the plain change arguments, this one carries the proposed value, because the
        /// change has not yet been applied when it is raised.
        /// </summary>
        internal AppointmentChangeCancelEventArgs(ScheduleAppointment app, 
            AppointmentChange propertyChanged, object newValue)
        {
            _appointment = app;
            _propertyChanged = propertyChanged;
            _newValue = newValue;
        }

        /// <summary>
        /// Gets the new proposed value of the changed appontment property.
        /// </summary>
        public object ProposedValue 
        {
            get 
            {
                return _newValue;
            }
            // Writable on purpose: a handler may replace the proposed value instead of cancelling,
            // and the raiser reads it back after the handlers return.
            set 
            {
                _newValue = value;
            }
        }
        
        /// <summary>
        /// Gets the appointment which changed.
        /// </summary>
        public ScheduleAppointment Appointment
        {
            get 
            {
                return _appointment;
            }
        }

        /// <summary>
        /// Gets the appointment property which changed.
        /// </summary>
        public AppointmentChange PropertyChanged
        {
            get 
            {
                return _propertyChanged;
            }
        }

        /// <summary>
        /// Gets or sets a value determining whether to cancel the event.
        /// </summary>
        public bool Cancel
        {
            get 
            {
                return _cancel;
            }
            // Set to true to reject the change and keep the current property value.
            set 
            {
                _cancel = value;
            }
        }
    }


    /// <summary>
    /// Represents a set of arguments that are used to notify clients that an appointment has been deleted.
    /// </summary>
	public class AppointmentEventArgs : EventArgs
	{
        private ScheduleAppointment _appointment;
        internal AppointmentEventArgs(ScheduleAppointment app)
        {
            _appointment = app;
        }

        /// <summary>
        /// Gets the appointment being removed from collection.
        /// </summary>
        public ScheduleAppointment Appointment
        {
            get 
            {
                return _appointment;
            }
        }
	}


	/// <summary>
	/// Represents a set of arguments that are used to notify clients when appointments of a given date in
	/// the month view are hidden.
	/// </summary>
	public class HiddenAppointmentsEventArgs : EventArgs
	{
		private DateTime _date;
		private ScheduleView _view;

		/// <summary>
		/// Raised per date in month view, so one event covers all hidden appointments of that day.
		/// </summary>
		internal HiddenAppointmentsEventArgs(DateTime date, ScheduleView view)
		{
			_date = date;
			_view = view;
		}
		/// <summary>
		/// Gets the date whose appointments are hidden.
		/// </summary>
		public DateTime Date
		{
			get 
			{
				return _date;
			}
		}

		/// <summary>
		/// Gets the current <see cref="ScheduleView"/>.
		/// </summary>
		public ScheduleView ScheduleView
		{
			get 
			{
				return _view;
			}
		}
	}

    /// <summary>
    /// Represents a set of arguments that are used to notify clients that a new object is created.
    /// </summary>
    public class GetNewObjectEventArgs : EventArgs
    {
        private object _newObject = null;

        /// <summary>
        /// The object starts null; if no handler sets NewObject, the raiser receives null.
        /// </summary>
        internal GetNewObjectEventArgs()
        {
            // Empty constructor-do nothing.
        }

        /// <summary>
        /// Gets or sets the new object.
        /// </summary>
        public object NewObject 
        {
            get {
                return _newObject;
            }
            set {
                _newObject = value;
            }
        }

    }


    /// <summary>
    /// Represents a set of arguments that are used to notify clients that a recurrent schedule appointment
    /// is removing from the scheduler.
    /// </summary>
    public class RemovingRecurrentAppointmentEventArgs : EventArgs
    {
        private ScheduleAppointment _removedApp = null;
        private bool _cancel = false;
        private bool _deleteTheSeries = false;

        /// <summary>
        /// Both flags start false: unless a handler says otherwise, removal goes ahead and only the
        /// single occurrence is meant, not the whole series.
        /// </summary>
        internal RemovingRecurrentAppointmentEventArgs(ScheduleAppointment app)
        {
            _removedApp = app;
        }

        /// <summary>
        /// Gets the recurrent schedule appointment being removed.
        /// </summary>
        public ScheduleAppointment RecurrentAppointment
        {
            get
            {
                return _removedApp;
            }
        }

        /// <summary>
        /// Gets or sets a value determining whether to cancel the event.
        /// </summary>
        public bool Cancel
        {
            get
            {
                return _cancel;
            }
            set
            {
                _cancel = value;
            }
        }

        /// <summary>
        /// Gets or sets a value determining whether to delete the series.
        /// </summary>
        public bool DeleteTheSeries
        {
            get 
            {
                return _deleteTheSeries;
            }
            set 
            {
                _deleteTheSeries = value;
            }
        }

    }

    /// <summary>
    /// Represents a set of arguments that are used to notify clients that an appointment is being 
    /// dragged and dropped and gives the clients the chance to cancel the action.
    /// </summary>
    public class AppointmentDragEventArgs : EventArgs
    {
        private ScheduleAppointment _appointment;
        private Janus.Windows.Schedule.DragType _dragType;
        private bool _cancel = false;

        /// <summary>
        /// The drag type tells which part of the appointment is moved, so handlers can allow moving
        /// but refuse resizing or the reverse.
        /// </summary>
        internal AppointmentDragEventArgs(ScheduleAppointment app,Janus.Windows.Schedule.DragType dragType)
        {
            _appointment = app;
            _dragType = dragType;
        }

        /// <summary>
        /// Gets the schedule appointment which being dragged drop.
        /// </summary>
        public ScheduleAppointment Appointment 
        {
            get
            {
                return _appointment;
            }
        }

        /// <summary>
        /// Gets a value determining which part of schedule appointment being dragged drop.
        /// </summary>
        public Janus.Windows.Schedule.DragType DragType
        {
            get
            {
                return _dragType;
            }
        }

        /// <summary>
        /// Gets or sets a value determining whether to cancel the event.
        /// </summary>
        public bool Cancel
        {
            set
            {
                _cancel = value;
            }
            get
            {
                return _cancel;
            }
        }
    }

    /// <summary>
    /// Turns the combined option enums into designer text: an exact member name when one matches,
    /// otherwise a comma list of the set flags.
    /// </summary>
    [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.ComponentModel.Browsable(false)]
    public class FlagsEnumConverter : System.ComponentModel.TypeConverter
    {
        public FlagsEnumConverter()
        {
            
        }
        
        public override bool CanConvertTo(System.ComponentModel.ITypeDescriptorContext context, Type type)
        {
            if (type == typeof(string))
            {
                return true;
            }
            
            // Calls the overload without context, so the context is not passed on for types other
            // than string.
            return base.CanConvertTo(type);
        }
        
        public override object ConvertTo(System.ComponentModel.ITypeDescriptorContext context, System.Globalization.CultureInfo culture,
            object value, Type destinationType)
        {
            if(value == null)
	        {
                // Null becomes an empty string, not an exception, so the designer shows a blank
                // cell.
                return "";
	        }
	        
            Type _type =  value.GetType();
            string _ret = "";
            System.Array _enumValues = System.Enum.GetValues(_type);
            
            // Only these three enum types are handled; any other type falls through and yields an
            // empty string.
            if (_type == typeof(ScheduleDayOfWeek))
            {
		        for (int i = 0; i <_enumValues.Length; i++)
		        {
			        // First try an exact match so a defined combined member, such as an "all"
			        // value, shows as its single name instead of every flag it contains.
			        if ((ScheduleDayOfWeek)value == (ScheduleDayOfWeek)_enumValues.GetValue(i))
			        {
				        _ret = _enumValues.GetValue(i).ToString();
				        break;
			        }
		        }

                // No single member matched, so list each member whose bits are all set in the
                // value. For example, with flags 1 and 2 and a value of 3 that has no name of its
                // own, the result is the two names joined by a comma.
                if (_ret == "")
		        {
			        for (int i = 0; i < _enumValues.Length; i++)
			        {
				        // Members equal to zero are skipped, since value & 0 == 0 is true for
				        // every value and would always add the empty member.
				        if (((ScheduleDayOfWeek)value & (ScheduleDayOfWeek)_enumValues.GetValue(i)) == (ScheduleDayOfWeek)_enumValues.GetValue(i) && (int)_enumValues.GetValue(i) != 0)
				        {
					        // A comma goes between names only, never before the first or after the
					        // last.
					        if (_ret.Length > 0)
                                _ret +="," ;
					        _ret += _enumValues.GetValue(i).ToString();
				        }
			        }
		        }
            }
            else if (_type == typeof(ThemedArea))
		    {
			    for (int i = 0; i <_enumValues.Length; i++)
			    {
				    if ((ThemedArea)value == (ThemedArea)_enumValues.GetValue(i))
				    {
					    _ret = _enumValues.GetValue(i).ToString();
					    break;
				    }
			    }

			    if (_ret == "")
			    {
				    for (int i = 0; i < _enumValues.Length; i++)
				    {
					    if (((ThemedArea)value & (ThemedArea)_enumValues.GetValue(i)) == (ThemedArea)_enumValues.GetValue(i) && (int)_enumValues.GetValue(i) != 0)
					    {
						    if (_ret.Length > 0)
                                _ret +="," ;
						    _ret += _enumValues.GetValue(i).ToString();
					    }
				    }
			    }
		    }
		    else if (_type == typeof(AllowAppointmentDrag))
		    {
			    for (int i = 0; i <_enumValues.Length; i++)
			    {
				    if ((AllowAppointmentDrag)value == (AllowAppointmentDrag)_enumValues.GetValue(i))
				    {
					    _ret = _enumValues.GetValue(i).ToString();
					    break;
				    }
			    }

                if (_ret == "")
			    {
				    for (int i = 0; i < _enumValues.Length; i++)
				    {
					    if (((AllowAppointmentDrag)value & (AllowAppointmentDrag)_enumValues.GetValue(i)) == (AllowAppointmentDrag)_enumValues.GetValue(i) && (int)_enumValues.GetValue(i) != 0)
					    {
						    if (_ret.Length > 0)
                                _ret +="," ;
						    _ret += _enumValues.GetValue(i).ToString();
					    }
				    }
			    }
		    }
		    // An empty string also results when the value has bits that match no single member.
		    return _ret;		            
        }
    }

}
