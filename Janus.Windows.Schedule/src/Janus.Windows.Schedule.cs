using System;
using System.ComponentModel;
using System.IO;
using System.Windows.Forms;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;
using Janus.Windows.Schedule.Design;

namespace Janus.Windows.Schedule
{
	public partial class Schedule : ScrollableBase, IJanusFieldOwner, IJanusXmlLayoutsSupport, ISupportInitialize
	{
		#region Events declaration

		/// <summary>
		/// Each static object is the key for one event in the Events list. Add, remove and raise
		/// must use the same key, because the key, not the event name, links them.
		/// </summary>
		private static readonly object EventAppointmentChanged = new object();
		private static readonly object EventAppointmentsLoaded = new object();
		private static readonly object EventAppointmentRead = new object();
		private static readonly object EventAppointmentAdded = new object();
		private static readonly object EventAppointmentRemoved = new object();
		private static readonly object EventAppointmentsChanged = new object();
		private static readonly object EventDateChanged = new object();
		private static readonly object EventSelectionChanged = new object();
		private static readonly object EventSelectingOwner = new object();
		private static readonly object EventFormattingAppointment = new object();
		private static readonly object EventAddingApointment = new object();
		private static readonly object EventQueryHourRange = new object();
		private static readonly object EventPropertiesChanged = new object();
		private static readonly object EventGetNewObject = new object();
		private static readonly object EventCopyingAppointment = new object();
		private static readonly object EventAppointmentCopied = new object();
		private static readonly object EventAppointmentDoubleClick= new object();
		private static readonly object EventHiddenAppointmentClick = new object();
		private static readonly object EventValidatingAppointmentText = new object();
		private static readonly object EventEditingAppointment = new object();
        private static readonly object EventDroppingAppointment = new object();
        private static readonly object EventAppointmentDrag = new object();
		private static readonly object EventAppointmentEdited = new object();
		private static readonly object EventRemovingAppointment = new object();
		private static readonly object EventRemovingRecurrentAppointment = new object();
		private static readonly object EventRecurrentAppointmentDeleting = new object();
		private static readonly object EventRecurrentAppointmentCreated = new object();
        private static readonly object EventViewChanged = new object();
        private static readonly object EventMinDateChanged = new object();
        private static readonly object EventMaxDateChanged = new object();
        private static readonly object EventSelectedAppointmentsChanged = new object();
        private static readonly object EventCurrentOwnerChanged = new object();
        private static readonly object EventSelectedDaysChanged = new object();
        private static readonly object EventOwnersChanged = new object();
        private static readonly object EventFilterChanged = new object();
        private static readonly object EventApplyingFilter = new object();
        private static readonly object EventLayoutLoad = new object();
        private static readonly object EventCurrentLayoutChanged = new object();
        private static readonly object EventScroll = new object();
        private static readonly object EventCurrentLayoutChanging = new object();
        private static readonly object EventDatesChanged = new object();
        private static readonly object EventDataSourceChanged = new object();
        private static readonly object EventIntervalChanged = new object();

		#endregion 


		#region Events Raising

        /// <summary>
        /// Event fired when a Schedule layout is loaded.
        /// </summary>
        [Description("Occurs after a layout is loaded.")]
        public event EventHandler LayoutLoad
        {
            add { this.Events.AddHandler(EventLayoutLoad, value); }
            remove { this.Events.RemoveHandler(EventLayoutLoad, value); }
        }

        /// <summary>
        /// Fires the LayoutLoad event.
        /// </summary>
        /// <param name="e">An <see cref="EventArgs"/> object containing the arguments for this event.</param>
        protected virtual void OnLayoutLoad(EventArgs e)
        {
            // Events keeps one combined delegate per key. With no subscribers the lookup returns
            // null and nothing is raised.
            EventHandler eh = this.Events[EventLayoutLoad] as EventHandler;
            if (eh != null)
                eh(this, e);
        }

        /// <summary>
        /// Event fired when the CurrentLayout property has changed.
        /// </summary>
        [Description("Occurs after the CurrentLayout property has changed.")]
        public event EventHandler CurrentLayoutChanged
        {
            add { this.Events.AddHandler(EventCurrentLayoutChanged, value); }
            remove { this.Events.RemoveHandler(EventCurrentLayoutChanged, value); }
        }

        /// <summary>
        /// Fires the CurrentLayoutChanged event.
        /// </summary>
        /// <param name="e">An <see cref="EventArgs"/> object containing the arguments for this event.</param>
        protected virtual void OnCurrentLayoutChanged(EventArgs e)
        {
            EventHandler eh = this.Events[EventCurrentLayoutChanged] as EventHandler;
            if (eh != null)
                eh(this, e);
        }

        /// <summary>
        /// Event fired when the the scrollers of the Schedule control is scrolled.
        /// </summary>
        [Description("Occurs when the user scrolls the Schedule control.")]
        public event EventHandler Scroll
        {
            add { this.Events.AddHandler(EventScroll, value); }
            remove { this.Events.RemoveHandler(EventScroll, value); }
        }

        /// <summary>
        /// Fires the Scroll event.
        /// </summary>
        /// <param name="e">An <see cref="EventArgs"/> object containing the arguments for this event.</param>
        protected virtual void OnScroll(EventArgs e)
        {
            EventHandler eh = this.Events[EventScroll] as EventHandler;
            if (eh != null)
                eh(this, e);
        }

        /// <summary>
        /// Event fired when the CurrentLayout property is going to be changed.
        /// </summary>
        [Description("Occurs before the CurrentLayout property changes")]
        public event CancelEventHandler CurrentLayoutChanging
        {
            add { this.Events.AddHandler(EventCurrentLayoutChanging, value); }
            remove { this.Events.RemoveHandler(EventCurrentLayoutChanging, value); }
        }

        /// <summary>
        /// Fires the CurrentLayoutChanging event.
        /// </summary>
        /// <param name="e">An <see cref="CancelEventArgs"/> object containing the arguments for this event.</param>
        protected virtual void OnCurrentLayoutChanging(CancelEventArgs e)
        {
            // Handlers can set Cancel. The caller reads it after this returns to decide whether
            // the layout changes.
            CancelEventHandler eh = this.Events[EventCurrentLayoutChanging] as CancelEventHandler;
            if (eh != null)
                eh(this, e);
        }
		/// <summary>
		/// Event fired when a ScheduleAppointment is about to be added to the Appointments collection
		/// </summary>
		[Description("Event fired when a ScheduleAppointment is about to be added to the Appointments collection")]
		public event AddAppointmentEventHandler AddingAppointment
		{
			add 
			{ 
				Events.AddHandler(EventAddingApointment,value); 
			}
			remove 
			{ 
				Events.RemoveHandler(EventAddingApointment,value); 
			}
		}


		/// <summary>
		/// Decides whether an appointment may be added and returns false only when an
		/// AddingAppointment handler sets Cancel.
		/// </summary>
		internal bool WhenAddingNewAppointment(ScheduleAppointment appointment)
		{
			// Event subscription happens only when allAppointments does not already contain the appointment. It
			// runs before the early return, so an appointment is subscribed even when
			// AddingAppointment is not raised.
			if(!this.allAppointments.Contains(appointment))
			this.SubscribeAppointmentEvents(appointment);
            
			// When dragStarted is true or fireAddingEvents is false, the add is accepted without raising
			// AddingAppointment, and addAction is left untouched for the next raised add.
			if(this.dragStarted || !this.fireAddingEvents)
			return true;
			
			// The arguments capture addAction before it is reset, so handlers see the action for this
			// add.
			AddAppointmentEventArgs addArgs = new AddAppointmentEventArgs(appointment,this.addAction);

            // addAction is reset before the event is raised, so a later add reports AddAction.Code
            // unless addAction is set again. This holds even when a handler cancels or throws.
            this.addAction = AddAction.Code;

			this.OnAddingAppointment(addArgs);
			return !addArgs.Cancel;
		}

		/// <summary>
		/// Fires the AddingAppointment event.
		/// </summary>
		/// <param name="e">An <see cref="AddAppointmentEventArgs"/> object containing the arguments for this event.</param>
		protected virtual void OnAddingAppointment(AddAppointmentEventArgs e)
		{
			// A direct cast is used here. A null entry still casts to null, so the no-handler case
			// is handled by the check below.
			AddAppointmentEventHandler eh = (AddAppointmentEventHandler) Events[EventAddingApointment];
			if (eh != null)
				eh(this, e);
		}

		/// <summary>
		/// Event fired before setting the QueryHourRange property.
		/// </summary>
		[Description("Event fired before setting the format for the rows in the Schedule control and allows you to modify that format based on the date.")]
		public event QueryHourRangeEventHandler QueryHourRange
		{
			add 
			{ 
				Events.AddHandler(EventQueryHourRange,value); 
			}
			remove 
			{ 
				Events.RemoveHandler(EventQueryHourRange,value); 
			}
		}

		/// <summary>
		/// Internal only. Outside the assembly there is no way to subscribe to it.
		/// </summary>
		internal event EventHandler PropertiesChanged
		{
			add
			{
				Events.AddHandler(EventPropertiesChanged, value);
			}
			remove
			{
				Events.RemoveHandler(EventPropertiesChanged, value);
			}
		}

		internal void OnPropertiesChanged(EventArgs e)
		{
			EventHandler eh = (EventHandler) Events[EventPropertiesChanged];
			if (eh != null)
				eh(this, e);
		}

		/// <summary>
		/// Fires the QueryHourRange event.
		/// </summary>
		/// <param name="e">An <see cref="QueryHourRangeEventArgs"/> object containing the arguments for this event.</param>
		protected virtual void OnQueryHourRange(QueryHourRangeEventArgs e)
		{
			QueryHourRangeEventHandler eh = (QueryHourRangeEventHandler) Events[EventQueryHourRange];
			if (eh != null)
				eh(this, e);
		}

		/// <summary>
		/// Event fired when the control is about to add a new appointment.
		/// </summary>
		[Description("Event fired when the Schedule control is about to add a new appointment")]
		public event GetNewObjectEventHandler GetNewObject
		{
			add 
			{ 
				Events.AddHandler(EventGetNewObject,value); 
			}
			remove 
			{ 
				Events.RemoveHandler(EventGetNewObject,value); 
			}
		}

		/// <summary>
		/// Fires the GetNewObject event.
		/// </summary>
		/// <param name="e">An <see cref="GetNewObjectEventArgs"/> object containing the arguments for this event.</param>
		protected virtual void OnGetNewObject(GetNewObjectEventArgs e)
		{
			GetNewObjectEventHandler eh = (GetNewObjectEventHandler) Events[EventGetNewObject];
			if (eh != null)
				eh(this, e);
		}
	
		public event AppointmentCopiedCancelEventHandler CopyingAppointment
		{
			add { Events.AddHandler(EventCopyingAppointment, value); }
			remove { Events.RemoveHandler(EventCopyingAppointment, value); }
		}

		protected virtual void OnCopyingAppointment(AppointmentCopiedCancelEventArgs e)
		{
			AppointmentCopiedCancelEventHandler eh = (AppointmentCopiedCancelEventHandler)Events[EventCopyingAppointment];
			if (eh != null)
				eh(this,e);
		}

		/// <summary>
		/// Event fired when an appointment has been copied
		/// </summary>
		public event AppointmentCopiedEventHandler AppointmentCopied
		{
			add 
			{ 
				Events.AddHandler(EventAppointmentCopied,value); 
			}
			remove 
			{ 
				Events.RemoveHandler(EventAppointmentCopied,value); 
			}
		}

		/// <summary>
		/// Fires the AppointmentCopied event.
		/// </summary>
		/// <param name="e">An <see cref="AppointmentCopiedEventArgs"/> object containing the arguments for this event.</param>
		protected virtual void OnAppointmentCopied(AppointmentCopiedEventArgs e)
		{
			AppointmentCopiedEventHandler eh = (AppointmentCopiedEventHandler) Events[EventAppointmentCopied];
			if (eh != null)
				eh(this, e);
		}

		/// <summary>
		/// Event fired when the user makes double click on a ScheduleAppointment object
		/// </summary>
		[Description("Event fired when the user makes double click on a ScheduleAppointment object")]
		public event AppointmentEventHandler AppointmentDoubleClick
		{
			add 
			{ 
				Events.AddHandler(EventAppointmentDoubleClick,value); 
			}
			remove 
			{ 
				Events.RemoveHandler(EventAppointmentDoubleClick,value); 
			}
		}


		/// <summary>
		/// Wraps the appointment in event arguments so internal callers do not have to build them.
		/// </summary>
		internal void OnAppointmentDoubleClick(ScheduleAppointment appointment)
		{
			AppointmentEventArgs eaa = new AppointmentEventArgs(appointment);	
			this.OnAppointmentDoubleClick(eaa);
		}
		
		/// <summary>
		/// Fires the AppointmentDoubleClick event.
		/// </summary>
		/// <param name="e">An <see cref="AppointmentEventArgs"/> object containing the arguments for this event.</param>
		protected virtual void OnAppointmentDoubleClick(AppointmentEventArgs e)
		{
			AppointmentEventHandler eh = (AppointmentEventHandler) Events[EventAppointmentDoubleClick];
			if (eh != null)
				eh(this, e);

		}

		/// <summary>
		/// Event fired when a user clicks the label indicating more appointments.
		/// </summary>
		[Description("Event fired when the label indicating more appointments is clicked")]
		public event HiddenAppointmentsEventHandler HiddenAppointmentClick
		{
			add 
			{ 
				Events.AddHandler(EventHiddenAppointmentClick,value); 
			}
			remove 
			{ 
				Events.RemoveHandler(EventHiddenAppointmentClick,value); 
			}
		}
	
		internal void OnHiddenAppointmentClick(System.DateTime time)
		{
			// The arguments carry view along with the clicked time.
			HiddenAppointmentsEventArgs haa = new HiddenAppointmentsEventArgs(time,this.view);
			this.OnHiddenAppointmentClick(haa);
		}

		/// <summary>
		/// Fires the HiddenAppointmentClick event.
		/// </summary>
		/// <param name="e">An <see cref="HiddenAppointmentsEventArgs"/> object containing the arguments for this event.</param>
		protected virtual void OnHiddenAppointmentClick(HiddenAppointmentsEventArgs e)
		{
			HiddenAppointmentsEventHandler eh = (HiddenAppointmentsEventHandler) Events[EventHiddenAppointmentClick];
			if(eh != null)
				eh(this,e);
		}

		/// <summary>
		/// Event fired when when the Text of the appointment is being changed by the user.
		/// </summary>
		[Description("Event fired when when the Text of the appointment is being changed by the user.")]
		public event ValidatingAppointmentTextEventHandler ValidatingAppointmentText
		{
			add 
			{ 
				Events.AddHandler(EventValidatingAppointmentText,value); 
			}
			remove 
			{ 
				Events.RemoveHandler(EventValidatingAppointmentText,value); 
			}
		}

		/// <summary>
		/// Fires the ValidatingAppointmentText event.
		/// </summary>
		/// <param name="e">An <see cref="ValidatingAppointmentTextEventArgs"/> object containing the arguments for this event.</param>
		protected virtual void OnValidatingAppointmentText(ValidatingAppointmentTextEventArgs e)
		{
			ValidatingAppointmentTextEventHandler eh = (ValidatingAppointmentTextEventHandler) Events[EventValidatingAppointmentText];
			if (eh != null)
				eh(this, e);
		}		

		/// <summary>
		/// Event fired when a ScheduleAppointment is clicked in the edit area.
		/// </summary>
		[Description("Event raised when a ScheduleAppointment in the Schedule control is clicked in the edit area.")]
		public event AppointmentCancelEventHandler EditingAppointment
		{
			add 
			{ 
				Events.AddHandler(EventEditingAppointment,value); 
			}
			remove 
			{ 
				Events.RemoveHandler(EventEditingAppointment,value); 
			}
		}


		/// <summary>
		/// Returns false without raising EditingAppointment when act is false. Otherwise a handler
		/// can block the edit by setting Cancel.
		/// </summary>
		internal bool CanEditAppointment(ScheduleAppointment ap, string editText)
		{
			if(!this.allowEdit)
				return false;
				
			AppointmentCancelEventArgs canArgs = new AppointmentCancelEventArgs(ap);
			OnEditingAppointment(canArgs);
			return !canArgs.Cancel;
		}

		/// <summary>
		/// Fires the EditingAppointment event.
		/// </summary>
		/// <param name="e">An <see cref="AppointmentCancelEventArgs"/> object containing the arguments for this event.</param>
		protected virtual void OnEditingAppointment(AppointmentCancelEventArgs e)
		{
			AppointmentCancelEventHandler eh = (AppointmentCancelEventHandler) Events[EventEditingAppointment];
			if (eh != null)
				eh(this, e);
		}

        
		/// <summary>
		/// Event fired when the appointment is about to be dropped.
		/// </summary>
		[Description("Event fired when the appointment is about to be dropped.")]
        public event DroppingAppointmentEventHandler DroppingAppointment
		{
			add 
			{ 
				Events.AddHandler(EventDroppingAppointment,value); 
			}
			remove 
			{ 
				Events.RemoveHandler(EventDroppingAppointment,value); 
			}
		}

		/// <summary>
		/// Event fired when an appointment is dragged in the control.
		/// </summary>
		[Description("Event fired when an appointment is dragged in the Schedule control.")]
        public event AppointmentDragEventHandler AppointmentDrag
		{
			add 
			{ 
				Events.AddHandler(EventAppointmentDrag,value); 
			}
			remove 
			{ 
				Events.RemoveHandler(EventAppointmentDrag,value); 
			}
		}

		/// <summary>
		/// Fires the AppointmentDrag event.
		/// </summary>
		/// <param name="e">An <see cref="AppointmentDragEventArgs"/> object containing the arguments for this event.</param>
		protected virtual void OnAppointmentDrag(AppointmentDragEventArgs e)
		{
			AppointmentDragEventHandler eh = (AppointmentDragEventHandler) Events[EventAppointmentDrag];
			if (eh != null)
				eh(this, e);
		}

		/// <summary>
		/// Fires the DroppingAppointment event.
		/// </summary>
		/// <param name="e">An <see cref="DroppingAppointmentEventArgs"/> object containing the arguments for this event.</param>
        protected virtual void OnDroppingAppointment(DroppingAppointmentEventArgs e)
		{
            DroppingAppointmentEventHandler eh = (DroppingAppointmentEventHandler)Events[EventDroppingAppointment];
			if (eh != null)
				eh(this, e);
		}


		/// <summary>
		/// Event fired when the edit operation of a ScheduleAppointment finish
		/// </summary>
		[Description("Event fired when the edit operation of a ScheduleAppointment in the Schedule is ended")]
		public event AppointmentEventHandler AppointmentEdited
		{
			add 
			{ 
				Events.AddHandler(EventAppointmentEdited,value); 
			}
			remove 
			{ 
				Events.RemoveHandler(EventAppointmentEdited,value); 
			}
		}

		/// <summary>
		/// Builds the arguments for AppointmentEdited from the appointment and raises it.
		/// </summary>
		internal void OnAppointmentEdited(ScheduleAppointment appointment)
		{
		AppointmentEventArgs eaa = new AppointmentEventArgs(appointment);	
		this.OnAppointmentEdited(eaa);
		
		}
		/// <summary>
		/// Fires the AppointmentEdited event.
		/// </summary>
		/// <param name="e">An <see cref="AppointmentEventArgs"/> object containing the arguments for this event.</param>
		protected virtual void OnAppointmentEdited(AppointmentEventArgs e)
		{
			AppointmentEventHandler eh = (AppointmentEventHandler) Events[EventAppointmentEdited];
			if (eh != null)
				eh(this, e);

		}

		/// <summary>
		/// Event fired when a ScheduleAppointment is about to be removed from the Appointments collection.
		/// </summary>
		[Description("Event fired when a ScheduleAppointment is about to be removed from the Appointments collection.")]
		public event AppointmentCancelEventHandler RemovingAppointment
		{
			add 
			{ 
				Events.AddHandler(EventRemovingAppointment,value); 
			}
			remove 
			{ 
				Events.RemoveHandler(EventRemovingAppointment,value); 
			}
		}

		/// <summary>
		/// Uses the same dragStarted/fireAddingEvents bypass as WhenAddingNewAppointment. Recurrent appointments are
		/// always allowed here, and RemovingAppointment is raised only for non-recurrent ones.
		/// </summary>
		internal bool CanRemoveAppointment(ScheduleAppointment appointment)
		{
			if(this.dragStarted || !this.fireAddingEvents)
                return true;

			if(!appointment.IsRecurring)
			{
				AppointmentCancelEventArgs acArgs = new AppointmentCancelEventArgs(appointment);
				OnRemovingAppointment(acArgs);
				return !acArgs.Cancel;
			}
            
			return true;
 
		}


		/// <summary>
		/// Fires the RemovingAppointment event.
		/// </summary>
		/// <param name="e">An <see cref="AppointmentCancelEventArgs"/> object containing the arguments for this event.</param>
		protected virtual void OnRemovingAppointment(AppointmentCancelEventArgs e)
		{
			AppointmentCancelEventHandler eh = (AppointmentCancelEventHandler) Events[EventRemovingAppointment];
			if (eh != null)
				eh(this, e);
		}

		/// <summary>
		/// Event fired when an occurrence in a recurrence pattern is about to be removed.
		/// </summary>
		[Description("Event fired when an occurrence in a recurrence pattern is about to be removed.")]
		public event RemovingRecurrentAppointmentEventHandler RemovingRecurrentAppointment
		{
			add 
			{ 
				Events.AddHandler(EventRemovingRecurrentAppointment,value); 
			}
			remove 
			{ 
				Events.RemoveHandler(EventRemovingRecurrentAppointment,value); 
			}
		}

		/// <summary>
		/// Fires the RemovingRecurrentAppointment event.
		/// </summary>
		/// <param name="e">An <see cref="RemovingRecurrentAppointmentEventArgs"/> object containing the arguments for this event.</param>
		protected virtual void OnRemovingRecurrentAppointment(RemovingRecurrentAppointmentEventArgs e)
		{
			RemovingRecurrentAppointmentEventHandler eh = (RemovingRecurrentAppointmentEventHandler) Events[EventRemovingRecurrentAppointment];
			if (eh != null)
				eh(this, e);
		}


		/// <summary>
		/// Event fired when an exception for a recurrence pattern is about to be created.
		/// </summary>
		[Description("Event fired when an exception for a recurrence pattern is about to be created.")]
		public event AppointmentCancelEventHandler CreatingRecurrenceException
		{
			// This event is backed by the key EventRecurrentAppointmentDeleting. Adding, removing
			// and raising must all use that key.
			add 
			{ 
				Events.AddHandler(EventRecurrentAppointmentDeleting,value); 
			}
			remove 
			{ 
				Events.RemoveHandler(EventRecurrentAppointmentDeleting,value); 
			}
		}

		/// <summary>
		/// Fires the CreatingRecurrenceException event.
		/// </summary>
		/// <param name="e">An <see cref="AppointmentCancelEventArgs"/> object containing the arguments for this event.</param>
		protected virtual void OnCreatingRecurrenceException(AppointmentCancelEventArgs e)
		{
			AppointmentCancelEventHandler eh = (AppointmentCancelEventHandler) Events[EventRecurrentAppointmentDeleting];
			if (eh != null)
				eh(this, e);
		}

		/// <summary>
		/// Event fired when an exception for a recurrence pattern is created.
		/// </summary>
		[Description("Event fired when an exception for a recurrence pattern is created.")]
		public event AppointmentEventHandler RecurrenceExceptionCreated
		{
			add 
			{ 
				Events.AddHandler(EventRecurrentAppointmentCreated, value); 
			}
			remove 
			{ 
				Events.RemoveHandler(EventRecurrentAppointmentCreated, value); 
			}
		}

		/// <summary>
		/// Fires the RecurrenceExceptionCreated event.
		/// </summary>
		/// <param name="e">An <see cref="AppointmentEventArgs"/> object containing the arguments for this event.</param>
		protected virtual void OnRecurrenceExceptionCreated(AppointmentEventArgs e)
		{
			AppointmentEventHandler eh = (AppointmentEventHandler) Events[EventRecurrentAppointmentCreated];
			if (eh != null)
				eh(this, e);
		}

		
		/// <summary>
		/// Event fired when the value of View property is changed.
		/// </summary>
		[Description("Event fired when the View property is changed")]
		public event System.EventHandler ViewChanged
		{
			add 
			{ 
				Events.AddHandler(EventViewChanged, value); 
			}
			remove 
			{ 
				Events.RemoveHandler(EventViewChanged, value); 
			}
		}

		/// <summary>
		/// Fires the ViewChanged event.
		/// </summary>
		/// <param name="e">An <see cref="System.EventArgs"/> object containing the arguments for this event.</param>
		protected virtual void OnViewChanged(System.EventArgs e)
		{
			System.EventHandler eh = (System.EventHandler) Events[EventViewChanged];
			if (eh != null)
				eh(this, e);
		}

		/// <summary>
		/// Event fired when the value of the MinDate property is changed.
		/// </summary>
		[Description("Event fired when the value of the MinDate property is changed")]
		public event System.EventHandler MinDateChanged
		{
			add 
			{ 
				Events.AddHandler(EventMinDateChanged, value); 
			}
			remove 
			{ 
				Events.RemoveHandler(EventMinDateChanged, value); 
			}
		}

		/// <summary>
		/// Event fired when the value of the MaxDate property is changed.
		/// </summary>
		[Description("Event fired when the value of the MaxDate property is changed")]
		public event System.EventHandler MaxDateChanged
		{
			add 
			{ 
				Events.AddHandler(EventMaxDateChanged, value); 
			}
			remove 
			{ 
				Events.RemoveHandler(EventMaxDateChanged, value); 
			}
		}

		/// <summary>
		/// Fires the MaxDateChanged event.
		/// </summary>
		/// <param name="e">An <see cref="System.EventArgs"/> object containing the arguments for this event.</param>
		protected internal virtual void OnMaxDateChanged(System.EventArgs e)
		{
			// Declared protected internal so other types in this assembly can raise MaxDateChanged
			// directly.
			System.EventHandler eh = (System.EventHandler) Events[EventMaxDateChanged];
			if (eh != null)
				eh(this, e);
		}

		/// <summary>
		/// Fires the MinDateChanged event.
		/// </summary>
		/// <param name="e">An <see cref="System.EventArgs"/> object containing the arguments for this event.</param>
		protected internal virtual void OnMinDateChanged(System.EventArgs e)
		{
			System.EventHandler eh = (System.EventHandler) Events[EventMinDateChanged];
			if (eh != null)
				eh(this, e);
		}

        /// <summary>
        /// Event fired when the SelectedAppointments collection is changed.
        /// </summary>
		[Description("Event fired when the SelectedAppointments collection of the Schedule is changed.")]
        public event System.EventHandler SelectedAppointmentsChanged
        {
            add { Events.AddHandler(EventSelectedAppointmentsChanged, value); }
            remove { Events.RemoveHandler(EventSelectedAppointmentsChanged, value); }
        }

        /// <summary>
        /// Event fired when the CurrentOwner property is changed.
        /// </summary>
        public event System.EventHandler CurrentOwnerChanged
        {
            add { Events.AddHandler(EventCurrentOwnerChanged, value); }
            remove { Events.RemoveHandler(EventCurrentOwnerChanged, value); }
        }

        /// <summary>
        /// Fires the CurrentOwnerChanged event.
        /// </summary>
        /// <param name="e">An <see cref="System.EventArgs"/> object containing the arguments for this event.</param>
        protected virtual void OnCurrentOwnerChanged(System.EventArgs e)
        {
            System.EventHandler eh = (System.EventHandler)Events[EventCurrentOwnerChanged];
            if (eh != null)
                eh(this, e);
        }

        /// <summary>
        /// Event fired when the SelectedDays collection is changed.
        /// </summary>
        public event System.EventHandler SelectedDaysChanged
        {
            add { Events.AddHandler(EventSelectedDaysChanged, value); }
            remove { Events.RemoveHandler(EventSelectedDaysChanged, value); }
        }

        /// <summary>
        /// Fires the SelectedDaysChanged event.
        /// </summary>
        /// <param name="e">An <see cref="System.EventArgs"/> object containing the arguments for this event.</param>
        protected virtual void OnSelectedDaysChanged(System.EventArgs e)
        {
            System.EventHandler eh = (System.EventHandler)Events[EventSelectedDaysChanged];
            if (eh != null)
                eh(this, e);
        }

        /// <summary>
        /// Event fired when the Owners collection is changed.
        /// </summary>
        public event System.EventHandler OwnersChanged
        {
            add { Events.AddHandler(EventOwnersChanged, value); }
            remove { Events.RemoveHandler(EventOwnersChanged, value); }
        }

        /// <summary>
        /// Fires the OwnersChanged event.
        /// </summary>
        /// <param name="e">An <see cref="System.EventArgs"/> object containing the arguments for this event.</param>
        protected virtual void OnOwnersChanged(System.EventArgs e)
        {
            System.EventHandler eh = (System.EventHandler)Events[EventOwnersChanged];
            if (eh != null)
                eh(this, e);
        }

        /// <summary>
        /// Event fired when a filter is applied to the Appointments collection.
        /// </summary>
        public event System.EventHandler FilterApplied
        {
            // FilterApplied is backed by the key EventFilterChanged, and OnFilterApplied reads the
            // same key.
            add { Events.AddHandler(EventFilterChanged, value); }
            remove { Events.RemoveHandler(EventFilterChanged, value); }
        }

        /// <summary>
        /// Fires the FilterApplied event.
        /// </summary>
        /// <param name="e">An <see cref="System.EventArgs"/> object containing the arguments for this event.</param>
        protected virtual void OnFilterApplied(System.EventArgs e)
        {
            System.EventHandler eh = (System.EventHandler)Events[EventFilterChanged];
            if (eh != null)
                eh(this, e);
        }

        /// <summary>
        /// Occurs before the appointments collection is filtered.
        /// </summary>
        [Description("Occurs before the appointments in the control are filtered.")]
        public event System.ComponentModel.CancelEventHandler ApplyingFilter
        {
            add { Events.AddHandler(EventApplyingFilter, value); }
            remove { Events.RemoveHandler(EventApplyingFilter, value); }
        }

        /// <summary>
        /// Fires the ApplyingFilter event.
        /// </summary>
        /// <param name="e">An <see cref="System.ComponentModel.CancelEventArgs"/> object containing the arguments for this event.</param>
        protected virtual void OnApplyingFilter(System.ComponentModel.CancelEventArgs e)
        {
            System.ComponentModel.CancelEventHandler eh = (System.ComponentModel.CancelEventHandler)Events[EventApplyingFilter];
            if (eh != null)
                eh(this, e);
        }

        /// <summary>
        /// Fires the SelectedAppointmentsChanged event.
        /// </summary>
        /// <param name="e">An <see cref="System.EventArgs"/> object containing the arguments for this event.</param>
        protected virtual void OnSelectedAppointmentsChanged(System.EventArgs e)
        {
            System.EventHandler eh = (System.EventHandler)Events[EventSelectedAppointmentsChanged];
            if (eh != null)
                eh(this, e);
        }

        /// <summary>
        /// Event fired when the Dates collection is changed.
        /// </summary>
        [Description("Event fired when the Dates collection of the Schedule is changed.")]
        public event System.EventHandler DatesChanged
        {
            add { Events.AddHandler(EventDatesChanged, value); }
            remove { Events.RemoveHandler(EventDatesChanged, value); }
        }

        /// <summary>
        /// Fires the DatesChanged event.
        /// </summary>
        /// <param name="e">An <see cref="System.EventArgs"/> object containing the arguments for this event.</param>
        protected virtual void OnDatesChanged(System.EventArgs e)
        {
            System.EventHandler eh = (System.EventHandler)Events[EventDatesChanged];
            if (eh != null)
                eh(this, e);
        }

        /// <summary>
        /// Event fired when the DataSource property is changed.
        /// </summary>
        [Description("Event fired when the DatesSource property of the Schedule changes.")]
        public event System.EventHandler DataSourceChanged
        {
            add { Events.AddHandler(EventDataSourceChanged, value); }
            remove { Events.RemoveHandler(EventDataSourceChanged, value); }
        }

        /// <summary>
        /// Fires the DataSourceChanged event.
        /// </summary>
        /// <param name="e">An <see cref="System.EventArgs"/> object containing the arguments for this event.</param>
        protected virtual void OnDataSourceChanged(System.EventArgs e)
        {
            System.EventHandler eh = (System.EventHandler)Events[EventDataSourceChanged];
            if (eh != null)
                eh(this, e);
        }

        /// <summary>
        /// Event fired when the Interval property is changed.
        /// </summary>
        [Description("Event fired when the Interval property of the Schedule changes.")]
        public event System.EventHandler IntervalChanged
        {
            add { Events.AddHandler(EventIntervalChanged, value); }
            remove { Events.RemoveHandler(EventIntervalChanged, value); }
        }

        /// <summary>
        /// Fires the IntervalChanged event.
        /// </summary>
        /// <param name="e">An <see cref="System.EventArgs"/> object containing the arguments for this event.</param>
        protected virtual void OnIntervalChanged(System.EventArgs e)
        {
            System.EventHandler eh = (System.EventHandler)Events[EventIntervalChanged];
            if (eh != null)
                eh(this, e);
        }

		#endregion 
		
		#region Design Members

		protected override void OnBindingContextChanged(EventArgs e)
		{
			// Data bindings are reapplied from dataSource and dataMember before the base call raises
			// BindingContextChanged, so handlers of that event see bindings made against the new
			// context.
			this.SetDataConnection(this.dataSource, this.dataMember,false);
			base.OnBindingContextChanged (e);
		}

		#endregion

        #region IJanusXmlLayoutsSupport Members

        /// <summary>
        /// Saves the appointments and the schedule's properties to a stream.
        /// </summary>
        /// <param name="stream">The stream where the information is serialized.</param>
        public void SaveAppointments(Stream stream)
        {
            // adj is false only while the writer fills the stream. The root entry name here must
            // match the one LoadAppointments looks up.
            this.adj = false;
            PropertyValue sched = new PropertyValue(global::b.a("ᒼᓌᓑᓎᓍᓞᓕᓎ"), this);
            JanusLayoutWriter writer = new JanusLayoutWriter(sched, true);
            writer.FillStream(stream);
            this.adj = true;
        }

        /// <summary>
        /// Writes one value per field in fields. Each key is a fixed prefix followed by the field's
        /// position in fields, so the third field gets suffix 2. WhenAppointmentLoaded rebuilds the
        /// same keys from positions, so fields must have the same fields in the same order when the
        /// stream is loaded.
        /// </summary>
        internal void WhenAddingAppointment(JanusLayoutWriter writer, ScheduleAppointment appointment)
        {
            ScheduleField field = null;
            for (int i = 0; i < this.fields.Count; i++)
            {
                field = this.fields[i];
                object value = this.GetValue(appointment, field);
                // Null values are not written. On load the key is then missing, and that field of
                // the item is left unchanged.
                if (value != null)
                    writer.AddValue(global::b.a("ᒯᓒᓎᓕᓍ") + i, value);
            }
        }
        /// <summary>
        /// Writes the loaded appointment's values into the item at sa.index in listManager.List, then adds
        /// the appointment to appointments. listManager must be set, and sa.index must be a valid index into its
        /// list.
        /// </summary>
        internal void WhenAppointmentLoaded(ScheduleAppointment sa, JanusLayoutReader reader)
        {
            object row = this.listManager.List[sa.index];
            // BeginEdit and EndEdit bracket every write below, so an IEditableObject item receives
            // the standard members and all field values as one edit.
            if (row is IEditableObject)
                ((IEditableObject)row).BeginEdit();

            this.SetValue(row, GetStartMember(), sa.startTime);
            this.SetValue(row, GetEndMember(), sa.EndTime);
            this.SetValue(row, GetTextMember(), sa.Text);
            this.SetValue(row, GetOwnerMember(), sa.Owner);
            this.SetValue(row, GetDescriptionMember(), sa.Description);

            // i must advance for every field, including those with no stored value. If it did not,
            // every later field would read the key written for a different field.
            int i = 0;
            object value;
            foreach (ScheduleField field in this.fields)
            {
                value = JanusLayoutReader.GetPropertyValue(reader, global::b.a("ᒯᓒᓎᓕᓍ") + i, field.Type, null);
                // A missing or null stored value leaves the item's member as it was.
                if (value != null)
                    this.SetValue(row, field.DataMember, value);
                ++i;
            }
            if (row is IEditableObject)
                ((IEditableObject)row).EndEdit();
            // With a filter condition applied, only appointments the filter accepts are added to
            // appointments. forceSchedule is set while Filter runs only when the appointment has no
            // Schedule, and it is cleared after the add.
            if (this.FilterConditionApplied != null)
            {
                if (sa.Schedule == null)
                    sa.schedule = this;
                if (FilterConditionApplied.Execute(sa))
                {
                    appointments.AddInternal(sa);
                    sa.schedule = null;
                    return;
                }
            }
            else
            {
                // Without a filter every loaded appointment is added.
                appointments.AddInternal(sa);
            }

        }

        /// <summary>
        /// Updates the fields owned by the schedule filling them with the columns in the data source.
        /// </summary>
        public void RetrieveFields()
        {
            // Does nothing when listManager is null or while updating. Otherwise fields is cleared first, so
            // any existing fields are replaced by one field per item property, in descriptor
            // order. That order then decides the keys used by SaveAppointments.
            if (this.listManager != null && !IsUpdating())
            {
                this.fields.Clear();
                PropertyDescriptorCollection pdc = this.listManager.GetItemProperties();

                ScheduleField column;
                foreach (System.ComponentModel.PropertyDescriptor pd in pdc)
                {
                    column = new ScheduleField(pd.Name);
                    this.fields.Add(column);
                }
            }
            
        }

		/// <summary>
		/// Loads the appointments and the schedule's properties from a stream.
		/// </summary>
		/// <param name="stream">The stream containing the information to be deserialized.</param>
		public void LoadAppointments(Stream stream)
		{
			LoadAppointments(stream,true);
		}
        /// <summary>
        /// Loads the appointments and the schedule's properties from a stream.
        /// </summary>
        /// <param name="stream">The stream containing the information to be deserialized.</param>
		/// <param name="overwriteFields">Indicates if the the fields in the given stream modify the fields in the Schedule or not</param>
        public void LoadAppointments(Stream stream,bool overwriteFields)
        {
			// raiseAppointmentAdded stays false for the whole load and becomes true only after AppointmentsLoaded
			// has been raised.
			raiseAppointmentAdded = false;
            serializeFields = overwriteFields;
			// The data source is detached before the stream is read.
			this.DataSource = null;

			// When overwriteFields is true, the current fields are dropped so those in the stream
			// replace them. When it is false the existing fields are kept.
			if(serializeFields)
				fields.Clear();
 
            JanusLayoutReader reader = JanusLayoutReader.FromStream(stream);
            // This root entry name must be the same one SaveAppointments writes, or nothing is
            // deserialized.
            PropertyValue sched = reader[global::b.a("ᒼᓌᓑᓎᓍᓞᓕᓎ")];

            // A stream without the root entry loads nothing, but the control still invalidates,
            // raises AppointmentsLoaded and restores behavior.
            if (sched != null)
                sched.DeserializeObject(this);
                        
			// layoutDirty and appointmentsLayoutDirty are set before the repaint and before AppointmentsLoaded, so handlers
			// already see them set.
			layoutDirty = true;
			appointmentsLayoutDirty = true;
            this.Invalidate();
            OnAppointmentsLoaded(EventArgs.Empty);
			raiseAppointmentAdded = true;
            // RestoreBehavior runs last, after raiseAppointmentAdded is back to true.
            RestoreBehavior(true);

        }


        /// <summary>
        /// Passes the read notification through to the protected raiser so the loading code can
        /// raise AppointmentRead.
        /// </summary>
        internal void WhenAppointmentRead(AppointmentEventArgs e)
        {
            OnAppointmentRead(e);
        }


        /// <summary>
        /// Before the copy is announced, toCopy gets slots for every field. Then only custom fields
        /// that are not mapped to a standard member and have IncludeInCopy set take the source's
        /// value. Standard members are not copied here.
        /// </summary>
        void WhenCopyingAppointment(ScheduleAppointment app, ScheduleAppointment toCopy)
        {
			toCopy.SetValuesSize(this.Fields);
            foreach (ScheduleField field in this.Fields)
            {
                if (!this.DefaultField(field))
                {
                    if (field.IncludeInCopy)
                        toCopy.SetValue(field, app.GetValue(field));
                }
            }
            // AppointmentCopied is raised after the field values are in place, so handlers see the
            // copied values.
            AppointmentCopiedEventArgs aCopiedArgs = new AppointmentCopiedEventArgs(app, toCopy);
            OnAppointmentCopied(aCopiedArgs);
        }
		/// <summary>
		/// Any field whose mapping is not Custom counts as a default field. A Custom field counts
		/// as default when its DataMember names one of the seven standard members.
		/// </summary>
		private bool DefaultField(ScheduleField field)
		{
			if(field.DataMemberMapping == DataMemberMapping.Custom)
			{
				// The comparison ignores case. If GetTextMember returns "Subject", a custom field
				// bound to "SUBJECT" is treated as default and is not copied.
				if(String.Compare(field.DataMember,GetDescriptionMember(),true) == 0)
					return true;
				if(String.Compare(field.DataMember,GetTextMember(),true) == 0)
                    return true;
				if(String.Compare(field.DataMember,GetStartMember(),true) == 0)
                    return true;
				if(String.Compare(field.DataMember,GetEndMember(),true) == 0)
                    return true;
				if(String.Compare(field.DataMember,GetOwnerMember(),true) == 0)
                    return true;
				if(String.Compare(field.DataMember,GetVisibilityMember(),true) == 0)
                    return true;
				if(String.Compare(field.DataMember,GetRecurrenceInfoMember(),true) == 0)
                    return true;
            
				// Only a Custom field bound to a member outside the standard set reaches this
				// point.
				return false;
			}
			return true;
		}
        #endregion
	}

    /// <summary>
    /// A struct that indicates the period of time which a Schedule object will display.
    /// </summary>
	[Serializable]
	[TypeConverter(typeof(DateRangeConverter))]
    public struct DateRange
    {
        /// <summary>
        /// DateRange is a struct, so assigning it copies it. Changing Start on a copy taken from a
        /// property leaves the original unchanged.
        /// </summary>
        private DateTime start;
        private DateTime end;

        /// <summary>
        /// Initializes a newly instance of a DateRange struct.
        /// </summary>
        /// <param name="start">The beginning of the date range.</param>
        /// <param name="end">The end of the date range.</param>
        public DateRange(DateTime start, DateTime end)
        {
            // The constructor does not check the order of the dates, so a range may have End
            // before Start.
            this.start = start;
            this.end = end;
        }

        /// <summary>
        /// A range is empty when either bound equals DateTime.MinValue, which is what
        /// default(DateRange) holds. A range with End before Start is not treated as empty.
        /// </summary>
        internal bool IsEmpty()
        {
            if (this.Start == System.DateTime.MinValue)
                return true;
            if (this.End == System.DateTime.MinValue)
                return true;
            return false;
        }

        /// <summary>
        /// Gets or sets the beginning of the date range.
        /// </summary>
        public System.DateTime Start
        {
            get { return this.start; }
            set { this.start = value; }
        }

        /// <summary>
        /// Gets or sets the end of the date range.
        /// </summary>
        public System.DateTime End
        {
            get { return this.end; }
            set { this.end = value; }
        }
    }

}
