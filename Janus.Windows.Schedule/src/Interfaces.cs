using System;
using System.ComponentModel;
using System.Drawing;

namespace Janus.Windows.Schedule
{
	// The interfaces the part's classes implement or hand each other and that no file declares,
	// with the members they implement and call.

	/// <summary>Owner of a format style: the schedule repainted when the style changes.</summary>
	internal interface IFormatStyleOwner
	{
		Schedule Schedule { get; }
		void InvalidateFormatStyleLayout();
	}

	/// <summary>Owner of working hours: the schedule whose hour layout they change.</summary>
	internal interface IHourLayoutOwner
	{
		Schedule Schedule { get; }
		void InvalidateHour();
	}

	internal interface IScheduleOwner
	{
		Schedule Schedule { get; }
	}

	internal interface IScheduleFieldOwner
	{
		Schedule Schedule { get; }
	}

	/// <summary>Told when the owners' drop-down list closes (cancel: the owner stays).</summary>
	internal interface IScheduleDropDownParent
	{
		void OnDropListHide(bool cancel);
	}

	public interface IFilterCondition
	{
		ScheduleFilterCondition FilterCondition { get; }
	}

	/// <summary>Owner of an edit control's style: the pen of its flat border and the notice of a change.</summary>
	internal interface IEditControlStyleOwner
	{
		Pen FlatBorderPen { get; }
		void OnControlStyleChanged();
	}

	/// <summary>A page of the schedule's designer that edits the object selected in its tree.</summary>
	internal interface IDesignerEditorPage
	{
		object SelectedObject { get; set; }
		bool CommitChanges();
		void SetSite(ISite site);
		void Unload();
		Image ItemImage { get; set; }
		bool Support(ToolbarOptions option);
		event EventHandler SelectedObjectChanged;
		event EventHandler RefreshTree;
	}

	/// <summary>A tab of the schedule's designer.</summary>
	internal interface IDesignerTab
	{
		Schedule Schedule { get; set; }
		bool CommitChanges();
		void Unload();
		event EventHandler SelectTab;
		// Every implementation is a UserControl; the designer docks and disposes them.
		System.Windows.Forms.DockStyle Dock { get; set; }
		void Dispose();
	}

	// The roles the Schedule names in its declarations; nothing calls through them.
	internal interface IScheduleLayoutOwner { }
	internal interface IScheduleControl { }
	internal interface IScheduleStyleOwner { }
	internal interface IScheduleRenderOwner { }
	internal interface IScheduleHost { }
	internal interface IScheduleActiveControlHost { }
	internal interface IScheduleActiveControlClientHost { }
	internal interface IScheduleActiveControl { }
	internal interface ISchedule { }
	internal interface IAppointmentContainer { }
}
