/*
 * Creates SortEntry objects that are numbered in the order they are added, and gives typed access
 * to them by position.
 */
using System;
using System.Collections.Generic;

namespace Janus.Windows.TimeLine.Internal
{
    /// <summary>
    /// Holds SortEntry collection
    /// </summary>
    internal class SortEntryCollection : System.Collections.CollectionBase
    {
    /// <summary>
    /// Constructor
    /// </summary>
public SortEntryCollection():base()
        {
        }

	public SortEntry Add()
		{
            SortEntry c = new SortEntry();
			// Count is read before the add, so Index equals the new zero-based position: the first
			// entry gets 0, the third gets 2.
			c.Index = List.Count;
			List.Add(c);
			return c;
		}
        public SortEntry this[int index]
        {
            get
            {
                return ((SortEntry)(List[index]));
            }
        }
    }
}
