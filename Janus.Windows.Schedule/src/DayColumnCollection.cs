/*
 * Keeps DayColumn objects in an ArrayList and finds them by position or by date. Add gives each
 * column its list position at the moment of adding as its _Index.
 */
using System;
using System.Collections;

namespace Janus.Windows.Schedule 
{
	internal class DayColumnCollection : ICollection
	{
		private ArrayList list ;
		internal DayColumnCollection()
		{
			this.list = new ArrayList() ;
		}
		
		internal DayColumn GetAt(int index) { return this[index]; }

		public void Add(DayColumn time)
		{
			// The item's index is its position in the list when it is added.
			time._Index = list.Count ;
			this.list.Add(time) ;
		}
		public void _Clear()
		{
			this.list.Clear() ;
		}
		/// <summary>
		/// Removes total columns starting at position i. The _Index values of the columns that
		/// remain are not renumbered.
		/// </summary>
		public void _RemoveAt(int i, int total)
		{
			this.list.RemoveRange(i, total) ;
		}
		public int Count { get {  return this.list.Count ; } }

		public void CopyTo(Array array, int index)
		{
			list.CopyTo(array, index) ;
		}
		public IEnumerator GetEnumerator() { return this.list.GetEnumerator() ;}
		public  object SyncRoot { get { return this.list.SyncRoot ;}}

		public bool _IsReadOnly{
			get		{	return this.list.IsReadOnly ;	          }
	}

		public bool IsSynchronized { get { return this.list.IsSynchronized ; }}

		public DayColumn this[int i] { 
			get 
			{
				return (DayColumn) list[i] ;
			}
		}

		/// <summary>
		/// Strips the time from the argument and returns the first column whose stored date equals
		/// it, or null if none does.
		/// </summary>
		public DayColumn this[DateTime date] { 
			get { 
				
				foreach (DayColumn time in list)
				{
					if (time._solteza_Date == date.Date) { return time ; }
				}
				return null ;
			}
		}

		/// <summary>
		/// Binary insertion by date over the range startL..endL; the midL passed in is overwritten.
		/// Example: the list holds days 1, 3, 5 and day 4 is inserted with (0,2). Mid 1 (day 3) is
		/// earlier, so it recurses with (2,2). Mid 2 (day 5) is later, so it recurses with (2,1).
		/// Now start passes end, so the column goes in at 2 and 2 is returned. An equal date is
		/// inserted at mid, before the match, and -1 is returned.
		/// </summary>
		internal int _Insert(DayColumn ti, int startL, int endL, int midL) {
			if (startL > endL) {
				this.list.Insert(startL, ti) ;
				return startL ;
			}
		
			midL = (endL + startL) / 2 ;
			DayColumn midT = (DayColumn) this.list[midL] ;
		
			int compare = midT._solteza_Date.CompareTo(ti._solteza_Date) ;
			if (compare == 0) 
			{
				this.list.Insert(midL, ti) ; return -1 ;
			}
			else if (compare> 0)
			{
				return this._Insert(ti, startL, midL-1, midL) ;
			}
			else
			{
				return this._Insert(ti, midL+1, endL, midL) ;
			}
		}
	}
}
