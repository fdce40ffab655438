namespace Janus.Windows.TimeLine
{
	using System;
	using System.Collections;
	using System.Windows.Forms.Design;
	using Janus.Windows.Common.Layouts;
	
	/// <summary>
	/// Represents a collection of <see cref="TimeLineHourRange"/> objects.
	/// </summary>
	public class TimeLineHourRangeCollection : CollectionBase, IJanusXmlLayoutsSupport
	{
		#region Private members

		private IHourRangeOwner owner = null;

		#endregion

		#region IJanusXmlLayoutsSupport Members

		string IJanusXmlLayoutsSupport.Identifier
		{
			get
			{
				return null;
			}
		}

		bool IJanusXmlLayoutsSupport.IsCollection
		{
			get
			{
				return true;
			}
		}

		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
		{
			// Existing ranges are dropped first, so a layout fully replaces the collection rather
			// than merging into it.
			this.Clear();

			int i = 0;
			// Entries are read under consecutive numbered names starting at 0. The first missing
			// number ends the read, so a gap hides every later entry.
			PropertyValue p = info["Commorragglick"+i.ToString()];
			while (p != null)
			{
				TimeLineHourRange hourRange = new TimeLineHourRange();
				// InnerList is used so that no Refresh or list hooks run for each range while the
				// layout is still loading.
				this.InnerList.Add(hourRange);
				hourRange.owner = owner;
				hourRange.index = i;
				i++;
				
				p = info["Commorragglick"+i.ToString()];
			}

			// A second pass fills the ranges only after all of them exist and carry their owner
			// and index, so each range's deserialization can already see its owner.
			i = 0;
			p = info["Commorragglick"+i.ToString()];
			while (p != null)
			{
				// this[i] lines up with the range created for the same number in the first pass.
				// Both loops stop at the same first missing name.
				p.DeserializeObject(this[i]);
				i++;
				
				p = info["Commorragglick"+i.ToString()];
			}
		}

		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
			// Names are numbered from 0 in enumeration order. This matches the sequential read in
			// Deserialize, so the order survives a save and load.
			int cnt = 0;
			
			foreach(TimeLineHourRange hourRange in this)
			{
				info.AddValue("Commorragglick"+cnt.ToString(), hourRange);
				cnt++;
			}
		}
		#endregion

		/// <summary>
		/// Creates a new <see cref="TimeLineHourRangeCollection"/> that is empty.
		/// </summary>
		/// <returns>A new <see cref="TimeLineHourRangeCollection"/> that is empty.</returns>
		private TimeLineHourRangeCollection()
		{}

		/// <summary>
		/// Initializes a new instance of <see cref="TimeLineHourRangeCollection"/> class.
		/// </summary>
		internal TimeLineHourRangeCollection(IHourRangeOwner owner)
		{
			this.owner = owner;
		}

		/// <summary>
		/// Gets the <see cref="TimeLine"/> that owns the collection.
		/// </summary>
		public TimeLine TimeLine
		{
			get
			{
				// A collection with no owner reports no TimeLine, and Refresh then does nothing.
				if (this.owner != null)
				{
					return this.owner.TimeLine;
				}
				return null;
			}
		}

		/// <summary>
		/// Adds an <see cref="TimeLineHourRange"/> object to the collection.
		/// </summary>
		/// <param name="hourRange">An <see cref="TimeLineHourRange"/> object to add.</param>
		public void Add(TimeLineHourRange hourRange)
		{
			// The range takes this collection's owner before insertion, so TimeLine lookups on it
			// work at once.
			hourRange.owner = this.owner;
			this.List.Add(hourRange);
			// One repaint per Add. AddRange below adds many ranges and repaints only once.
			this.Refresh();
		}

		/// <summary>
		/// Arranges given <see cref="TimeLineHourRange"/> objects in a row and places them into a underlying collection.
		/// </summary>
		/// <param name="hourRanges">An array of <see cref="TimeLineHourRange"/> objects to arrange.</param>
		public void AddRange(TimeLineHourRange[] hourRanges)
		{
			foreach(TimeLineHourRange hourRange in hourRanges)
			{
				hourRange.owner = this.owner;
				this.List.Add(hourRange);
			}
			this.Refresh();
		}

		/// <summary>
		/// Removes a given <see cref="TimeLineHourRange"/> object from a underlying collection.
		/// </summary>
		/// <param name="hourRange">A <see cref="TimeLineHourRange"/> to remove.</param>
		public void Remove(TimeLineHourRange hourRange)
		{
			// The owner is cleared even if the range was not in the list. List.Remove does not
			// fail on a missing item.
			hourRange.owner = null;
			this.List.Remove(hourRange);
			this.Refresh();
		}
		
		protected override void OnClearComplete()
		{
			base.OnClearComplete ();
			
			// Clear does not pass through Remove, so the control is repainted here instead.
			this.Refresh();
		}
		
		/// <summary>
		/// Gets an <see cref="TimeLineHourRange"/> object from a collection of <see cref="TimeLineHourRange"/> objects.
		/// object at the specified index of a collection.
		/// </summary>
		public TimeLineHourRange this[int index]
		{
			get
			{
				return (TimeLineHourRange)this.List[index];
			}
		}

		/// <summary>
		/// Gets an <see cref="TimeLineHourRange"/> object from a collection of <see cref="TimeLineHourRange"/> objects
		/// at the specified key value of a collection.
		/// </summary>
		public TimeLineHourRange this[string key]
		{
			get
			{
				// This is a linear search and returns the first match, so duplicate keys shadow
				// later ranges.
				foreach (TimeLineHourRange m in this.List)
				{
					if (m.Key == key)
						return m;
				}
				// A missing key throws rather than returning null.
				throw new ArgumentOutOfRangeException("'" + key + "' isn't present in the collection.");
			}
		}

		internal TimeLineFormatStyle AddFormatStyleRange(TimeLineFormatStyle style)
		{
			// Styles are combined in list order, each one folded onto the result so far, starting
			// from the style passed in.
			foreach(TimeLineHourRange hourRange in this.List)
			{
				style = style.Override(hourRange.FormatStyle);
			}
			return style;
		}

		/// <summary>
		/// This returns a new collection sharing the same range objects. DayOfWeek is tested with a
		/// bitwise AND, so a range matches any day whose bits it shares.
		/// </summary>
		internal TimeLineHourRangeCollection this[DayOfWeek dayOfWeek]
		{
			get
			{
				// Building the filtered collection with the same owner means each Add sets an
				// unchanged owner on the shared ranges. Each Add also calls Refresh.
				TimeLineHourRangeCollection hourRanges = new TimeLineHourRangeCollection(this.owner);
				foreach(TimeLineHourRange hourRange in (IEnumerable)this.List)
				{
					if ((hourRange.DayOfWeek & dayOfWeek) != 0)
						hourRanges.Add(hourRange);
				}
				return hourRanges;
			}
		}

		internal void Refresh()
		{
			if (this.TimeLine != null)
				this.TimeLine.Invalidate();
		}
	}
}
