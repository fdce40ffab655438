using System.Drawing;

namespace Janus.Windows.CalendarCombo
{
	/// <summary>
	/// Owner of a format or background style: the calendar it belongs to, repainted when the style
	/// changes (implemented by Calendar and ControlStyle).
	/// </summary>
	internal interface ICalendarStyleOwner
	{
		Calendar Calendar { get; }
		void Invalidate();
	}

	/// <summary>
	/// Owner of a ControlStyle (the CalendarCombo): the pen of its flat border and the notice that
	/// the style changed.
	/// </summary>
	internal interface IControlStyleOwner
	{
		Pen FlatBorderPen { get; }
		CalendarCombo CalendarCombo { get; }
		void OnControlStyleChanged();
	}

	/// <summary>
	/// Owner of a drop-down calendar, told when the drop-down closes (cancel: no date chosen).
	/// </summary>
	internal interface IDropDownOwner
	{
		void OnDropListHide(bool cancel);
	}

	/// <summary>
	/// How far each part of a date moves per step of the up-down buttons.
	/// </summary>
	internal class IncrementSettings
	{
		internal int Years = 1;
		internal int Months = 1;
		internal int Days = 1;
		internal int Hours = 1;
		internal int Minutes = 5;
		internal int Seconds = 5;
	}
}
