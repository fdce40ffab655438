using System.Collections;

namespace Janus.Windows.TimeLine.Internal
{
	/// <summary>
	/// One lane of a group's records: the right edge (in intervals from MinDate) reached by the
	/// items placed in it so far, and its position among the group's lanes.
	/// </summary>
	internal class ItemLane
	{
		private double end;
		private int index;

		internal ItemLane(int index)
		{
			this.index = index;
		}

		internal double GetEnd()
		{
			return end;
		}

		internal void SetEnd(double value)
		{
			end = value;
		}

		internal int GetIndex()
		{
			return index;
		}
	}

	/// <summary>
	/// The lanes of one group, in the order they were opened; AddLane opens the next one.
	/// </summary>
	internal class ItemLaneCollection : IEnumerable
	{
		private ArrayList lanes = new ArrayList();

		internal ItemLane AddLane()
		{
			ItemLane lane = new ItemLane(lanes.Count);
			lanes.Add(lane);
			return lane;
		}

		public IEnumerator GetEnumerator()
		{
			return lanes.GetEnumerator();
		}
	}
}
