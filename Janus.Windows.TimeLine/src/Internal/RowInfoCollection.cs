using System.Collections.Generic;

namespace Janus.Windows.TimeLine.Internal
{
    /// <summary>
    /// Holds RowInfo collection
    /// </summary>
    internal class RowInfoCollection:System.Collections.CollectionBase
    {
    /// <summary>
    /// Constructor
    /// </summary>
        public RowInfoCollection():base()
        {
        }

    /// <summary>
    /// Adds an item to the collection
    /// </summary>
        public void Add( RowInfo item )
        {
            // No check on the item, so null entries and duplicates are stored as given.
            List.Add(item);
        }

        public RowInfo this[int index]
        {
            get
            {
                // An index out of range throws from the underlying list; the cast assumes only
                // RowInfo items were added.
                return((RowInfo)(List[index]));
            }
        }
    }
}
