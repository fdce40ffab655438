namespace Janus.Windows.TimeLine
{
	/// <summary>
	/// Represents a collection for <see cref="TimeLineFormatCondition"/> objects.
	/// </summary>
	public class TimeLineFormatConditionCollection : System.Collections.CollectionBase, Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport
	{
        #region IJanusXmlLayoutsSupport Members

	    string Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.Identifier
	    {
	        get { return null; }
	    }

	    bool Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.IsCollection
	    {
	        get { return true; }
	    }

	    void Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.Deserialize(Janus.Windows.Common.Layouts.JanusLayoutReader info)
	    {
	        int i = 0;

	        // Entries are read under consecutive names starting at "tlFormatCondition0", and
	        // reading stops at the first missing number, so entries after a gap are never read.
	        Janus.Windows.Common.Layouts.PropertyValue pv = info["tlFormatCondition" + i.ToString()];
            while (pv != null)
            {
                TimeLineFormatCondition condition = new TimeLineFormatCondition();
                // The condition is attached to this collection and given its index before its
                // stored values are read into it.
                InnerList.Add(condition);
                condition.SetOwner(this);
                condition.innerIndex = i;
                i++;
                pv.DeserializeObject(condition);
                pv = info["tlFormatCondition" + i.ToString()];
            }
            // The redraw happens once, after all entries are loaded, not once per entry.
            OnColChanged();
	    }

	    void Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.Serialize(Janus.Windows.Common.Layouts.JanusLayoutWriter info)
	    {
	        int i = 0;

	        // Names are numbered in list order, matching the sequence Deserialize expects.
	        foreach (TimeLineFormatCondition fc in this)
	        {
	            info.AddValue("tlFormatCondition" + i.ToString(), fc);
	            i++;
	        }
	    }

        #endregion


		internal TimeLine tLine = null;

		internal TimeLineFormatConditionCollection(TimeLine timeLine)
		{
			tLine = timeLine;
		}

		/// <summary>
		/// Adds a new <b>TimeLineFormatCondition</b>.
		/// </summary>
		/// <param name="condition">A <b>TimeLineFormatCondition</b> to be painted.</param>
		public void Add(TimeLineFormatCondition condition)
		{
			if (condition == null) throw new System.ArgumentNullException();
			// A condition may belong to only one collection at a time.
			if (condition.Owner != null) throw new System.InvalidOperationException();
			
			if(condition.IsValid(tLine) == false)
				throw new System.ArgumentException();

			// The index is the list count before adding, so it equals the condition's new
			// position.
			condition.innerIndex = List.Count;
			InnerList.Add(condition);
			condition.SetOwner(this);
			OnColChanged();
		}

		/// <summary>
		/// Adds an array of <b>TimeLineFormatConditions</b>.
		/// </summary>
		/// <param name="conditions">A list of <b>TimeLineFormatConditions</b> to be painted.</param>
		public void AddRange(TimeLineFormatCondition[] conditions)
		{
			for(int i = 0; i < conditions.Length; i++)
			{
				if(conditions[i] != null)
				{
					// A condition may belong to only one collection at a time.
					if (conditions[i].Owner != null) throw new System.InvalidOperationException();
					if(conditions[i].IsValid(tLine) == false)
						throw new System.ArgumentException();
					InnerList.Add(conditions[i]);
					// Count already includes the condition just added, so its index is Count minus
					// one.
					conditions[i].innerIndex = this.Count - 1;
					conditions[i].SetOwner(this);
				}
			}
			OnColChanged();
		}

		internal void OnColChanged() 
		{
			tLine.Invalidate();			
		}

		/// <summary>
		/// Removes a <b>TimeLineFormatCondition</b> at the specified index.
		/// </summary>
		/// <param name="index">An index to the TimeLineCondition to be removed.</param>
		public void RemoveAt(int index)
		{
			TimeLineFormatCondition condition = this[index];
			Remove(condition);
		}

		/// <summary>
		/// Removes a specified <b>TimeLineFormatCondition</b> from the collection.
		/// </summary>
		/// <param name="condition">The <b>TimeLineFormatCondition</b> to be removed.</param>
		public void Remove(TimeLineFormatCondition condition)
		{
			if (condition == null) throw new System.ArgumentNullException();

			InnerList.Remove(condition);
			condition.SetOwner(null);
			// Removing shifts later items down, so every index is renumbered to match its
			// position.
			UpdateIndexes();
			OnColChanged();
		}

		private void UpdateIndexes() 
		{
			for(int i = 0; i < Count; i++)
				this[i].innerIndex = i;
		}

		/// <summary>
		/// This member overrides Collection Base OnClear.
		/// </summary>
		protected override void OnClear()
		{
			base.OnClear ();

			// CollectionBase calls OnClear before the inner list is emptied, so the loop still
			// sees every condition and can detach each one and mark it with index -1.
			foreach(TimeLineFormatCondition condition in this)
			{
				condition.SetOwner(null);
				condition.innerIndex = -1;
			}
		}

		/// <summary>
		/// This member overrides Collection Base OnClearComplete.
		/// </summary>
		protected override void OnClearComplete()
		{
			base.OnClearComplete ();
			OnColChanged();
		}

		/// <summary>
		/// Gets a <b>TimeLineFormatCondition</b> in the collection.
		/// </summary>
		public TimeLineFormatCondition	this[int index] 
		{
			get 
			{
				return (TimeLineFormatCondition)InnerList[index];
			}
		}

		/// <summary>
		/// Gets a <b>TimeLineFormatCondition</b> in the collection by its specified key.
		/// </summary>
		public TimeLineFormatCondition this[string key]
		{
			get
			{
				foreach(TimeLineFormatCondition condition in this)
				{
					// Keys match without regard to case, and the first match in list order is
					// returned.
					if(string.Compare(condition.Key, key, true) == 0)
					{
						return condition;
					}
				}
				// Throws rather than returning null when no condition has the key.
				throw new System.ArgumentOutOfRangeException("The CollectionBase does not contain a TimeLineFormatCondition with the key " + key + ".");
			}
		}
	}
}
