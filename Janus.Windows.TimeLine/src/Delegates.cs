/*
 * Declares the named handler signatures for this namespace's events. Each takes the object that
 * raised the event and an event-args type of its own, in the standard sender and e pattern of .NET
 * events.
 */
namespace Janus.Windows.TimeLine
{
	public delegate void DraggingItemEventHandler(object sender, DraggingItemEventArgs e);

	public delegate void DroppingItemEventHandler(object sender, DroppingItemEventArgs e);

	public delegate void FormattingGroupRowEventHandler(object sender, FormattingGroupRowEventArgs e);

	public delegate void GetNewObjectEventHandler(object sender, GetNewObjectEventArgs e);

	public delegate void ItemCancelEventHandler(object sender, ItemCancelEventArgs e);

	public delegate void ItemChangeCancelEventHandler(object sender, ItemChangeCancelEventArgs e);

	public delegate void ItemChangeEventHandler(object sender, ItemChangeEventArgs e);

	public delegate void ItemDragEventHandler(object sender, ItemDragEventArgs e);

	public delegate void ItemEventHandler(object sender, ItemEventArgs e);

	public delegate void ValidatingItemTextEventHandler(object sender, ValidatingItemTextEventArgs e);

	/// <summary>
	/// Carries only a cancel flag, in the same shape as IDropListOwner.OnDropListHide.
	/// </summary>
	internal delegate void DropDownDeactivateHandler(bool cancel);
}
