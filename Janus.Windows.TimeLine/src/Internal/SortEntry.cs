/*
 * Pairs a double sort key with an int index, so entries can be ordered by key while each index
 * still identifies the item it came from.
 */
using System;

namespace Janus.Windows.TimeLine.Internal
{
    /// <summary>Hold 2 values required when sorting </summary>
    internal class SortEntry
    {
        private double key = 0.0;
        /// <summary>
        /// Stays -1 until set; SortEntryCollection.Add fills it with the entry's position.
        /// </summary>
        private int index = -1;

public SortEntry()
        {
        }

        public double Key
        {
            get
            {
                return key;
            }
            set
            {
                key = value;
            }
        }
        public int Index
        {
            get
            {
                return index;
            }
            set
            {
                index = value;
            }
        }
    }
}
