/*
 * Keeps a sorted list of distinct dates for a Schedule, each reduced to its date part, and writes
 * or reads them as numbered Entry values in a layout. Public changes notify the schedule: they set
 * its datesChanged flag, ask it to update visible dates and invalidate the date display. The
 * internal _clear, _remove and _insert variants make their change without any of these
 * notifications.
 */
using System;

namespace Janus.Windows.Schedule 
{
	using Janus.Windows.Common.Layouts;
	using System.Collections;

	public class DateCollection : CollectionBase, IJanusXmlLayoutsSupport
	{
		internal Schedule schy;

		string IJanusXmlLayoutsSupport.Identifier {
			get {     return null ;    }
		}
		
		bool IJanusXmlLayoutsSupport.IsCollection {
			get { return true;  }
		}

		/// <summary>
		/// Reads Entry0, Entry1 and so on until a key is missing, so a gap in the numbering ends
		/// the read. Each value goes through Add, which drops duplicates and notifies the schedule
		/// once per added date.
		/// </summary>
		void IJanusXmlLayoutsSupport.Deserialize (JanusLayoutReader info) {
			int index = 0;
			PropertyValue pv = info[ "Entry" + index ];
			while (pv != null) {
				DateTime dt = (DateTime)pv.GetValue( typeof( DateTime )) ;
				this.Add(dt);
				index += 1;
				pv = info[ "Entry" + index];
			}
		}
		
		/// <summary>
		/// Writes the dates in sorted list order under consecutive keys starting at Entry0, the
		/// numbering Deserialize expects.
		/// </summary>
		void IJanusXmlLayoutsSupport.Serialize (JanusLayoutWriter info) {
			int index = 0;
			foreach (DateTime value in this) {
			info.AddValue(  "Entry" + index ,value);
			index += 1;
			}
		}

			
		/// <summary>
		/// Constructor.
		/// </summary>
		internal DateCollection(Schedule schedule) 
		{ this.schy = schedule ;
		}

		protected override void OnClearComplete()
		{ if (_updateAfterMods) 
			{ _updateResult() ;
				_invalidate() ; }
		}

		protected override void OnRemoveComplete(int index, object value)
		{ if (_updateAfterRemove) 
			{ _updateResult() ;
				_invalidate() ; }
		}

		protected override void OnInsertComplete(int index, object value)
		{ if (_updateAfterInsert) 
			{ _updateResult() ;
				_invalidate() ; }
		}
	
		// =================	Private Members ================
		
		bool _updateAfterInsert = true ;
		bool _updateAfterRemove = true ;
		private bool _updateAfterMods = true ;
	
		internal void _clear()
		{
			_updateAfterMods = false ;
			this.Clear() ;
			_updateAfterMods = true ;
		}
		internal void _updateResult()
		{
			if (this.schy != null) { 
				this.schy.datesChanged = true ;
				this.schy.UpdateVisibleDates() ; 
			}
		}
		internal void _remove(int i)
		{
			_updateAfterRemove = false ;
			this.InnerList.RemoveAt(i) ;
			_updateAfterRemove = true ;
		}

		/// <summary>
		/// Only the date part is stored, so two different times on the same day count as one entry.
		/// The list is re-sorted after each add. A duplicate leaves the list unchanged and sends no
		/// notification.
		/// </summary>
		public void Add(DateTime date)
		{
			date=date.Date;
			if (!InnerList.Contains(date))
			{
				this.InnerList.Add(date) ;
				this.InnerList.Sort() ;
				this._updateResult() ;

				this._invalidate() ;
			}
		}

		internal void _insert(DateTime d) 
		{	d=d.Date;
			if (!InnerList.Contains(d))
			{
				_updateAfterInsert = false ;
				this.InnerList.Add(d) ;
				this.InnerList.Sort() ;
				_updateAfterInsert = true ;
			}
		}

		public DateTime this[int index]
		{
			get 
			{ return (DateTime) this.InnerList[index] ;
			}
		}

		/// <summary>
		/// Compares the value exactly as given, so an argument with a time of day never matches,
		/// because stored values are date-only.
		/// </summary>
		public bool Contains(DateTime date)
		{
			return this.InnerList.Contains(date) ;
		}

		private void _invalidate() 
		{
			if (this.schy != null) { this.schy.InvalidateDates() ; }
		}
	}

}
