/*
 * Declares the delegate types that the schedule's events use, each following the
 * sender-plus-arguments shape of the standard .NET event pattern.
 */
namespace Janus.Windows.Schedule
{
	// The event handler types the part's events name; each takes the event's own arguments class.
	public delegate void AddAppointmentEventHandler(object sender, AddAppointmentEventArgs e);
	/// <summary>
	/// Every delegate here returns void, so a handler can pass a result back to the code raising
	/// the event only by changing the arguments object it is given.
	/// </summary>
	public delegate void AppointmentCancelEventHandler(object sender, AppointmentCancelEventArgs e);
	public delegate void AppointmentChangeCancelEventHandler(object sender, AppointmentChangeCancelEventArgs e);
	public delegate void AppointmentChangeEventHandler(object sender, AppointmentChangeEventArgs e);
	public delegate void AppointmentCopiedCancelEventHandler(object sender, AppointmentCopiedCancelEventArgs e);
	public delegate void AppointmentCopiedEventHandler(object sender, AppointmentCopiedEventArgs e);
	public delegate void AppointmentDragEventHandler(object sender, AppointmentDragEventArgs e);
	public delegate void AppointmentEventHandler(object sender, AppointmentEventArgs e);
	public delegate void DroppingAppointmentEventHandler(object sender, DroppingAppointmentEventArgs e);
	/// <summary>
	/// When several handlers are attached to one event, they run in the order they were added and
	/// all receive the same arguments object.
	/// </summary>
	public delegate void GetNewObjectEventHandler(object sender, GetNewObjectEventArgs e);
	public delegate void HiddenAppointmentsEventHandler(object sender, HiddenAppointmentsEventArgs e);
	public delegate void QueryHourRangeEventHandler(object sender, QueryHourRangeEventArgs e);
	public delegate void RemovingRecurrentAppointmentEventHandler(object sender, RemovingRecurrentAppointmentEventArgs e);
	public delegate void ValidatingAppointmentTextEventHandler(object sender, ValidatingAppointmentTextEventArgs e);
}
