/*
 * Contracts that tie TimeLine parts together: child objects expose their owning TimeLine, hit
 * objects tell an item from a group row, and owners receive drop-list, working-time and scrollbar
 * style callbacks.
 */
using System.Drawing;

namespace Janus.Windows.TimeLine
{
	public interface IFilterCondition
	{
		TimeLineFilterCondition FilterCondition { get; }
	}

	public interface ITimeLineObject
	{
		ItemType ItemType { get; }

		TimeLineItem Item { get; }

		TimeLineGroupRow GroupRow { get; }

		bool Selected { get; }
	}

	internal interface ITimeLineOwner
	{
		TimeLine TimeLine { get; }
	}

	internal interface IDropListOwner
	{
		void OnDropListHide(bool cancel);
	}

	internal interface IHourRangeOwner
	{
		TimeLine TimeLine { get; }

		void InvalidateWorkingTime();
	}

	internal interface ITimeLineFieldOwner
	{
		TimeLine TimeLine { get; }
	}

	internal interface IScrollbarClient
	{
		Pen FlatBorderPen { get; }

		void OnControlStyleChanged();
	}
}
