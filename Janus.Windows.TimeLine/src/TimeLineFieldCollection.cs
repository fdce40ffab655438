using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.TimeLine
{
    [TypeConverter(typeof(Janus.Windows.Common.CollectionConverter))]
    public class TimeLineFieldCollection : System.Collections.CollectionBase, IJanusXmlLayoutsSupport
    {
		string IJanusXmlLayoutsSupport.Identifier
		{
			get { return null; }
		}

		bool IJanusXmlLayoutsSupport.IsCollection
		{
			get { return true; }
		}

		/// <summary>
		/// Rebuilds the collection from a layout in two passes: the first creates one empty field
		/// per consecutive key Field0, Field1 and so on, and the second fills each field from its
		/// value and reports it to the TimeLine as added. Reading stops at the first missing key,
		/// so a layout with Field0, Field1 and Field3 yields two fields.
		/// </summary>
		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
		{
			// Clear runs the clear hooks, which detach the old fields, send a Clear notice and
			// reset the items image field.
			this.Clear();
			
			int n = 0;
			PropertyValue pv = info["Field" + n];
			while (pv != null)
			{
				TimeLineField field = new TimeLineField();
				
				// Adding through InnerList skips the insert hooks, so no Add notice goes out
				// before the field holds its layout values.
				this.InnerList.Add(field);
				field.collection = this;
				field.index = n;

				n++;
				pv = info["Field" + n];
			}

			n = 0;
			pv = info["Field" + n];
			while (pv != null)
			{
				pv.DeserializeObject(this[n]);
				this.TimeLine.UpdateFieldColumn(this[n], EditType.Add);
				n++;
				pv = info["Field" + n];
			}
		}

		/// <summary>
		/// Writes the fields in list order under Field0, Field1 and so on, the same keys
		/// Deserialize reads back.
		/// </summary>
		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
			int n = 0;
			foreach (TimeLineField field in this)
			{
				info.AddValue("Field" + n, field);
				
				n++;
			}
		}


        private TimeLine timeLine = null;
        /// <summary>
        /// While false, the insert, remove and clear hooks neither detach fields nor send per-field
        /// notices; AddRange clears it to send a single notice for the whole batch.
        /// </summary>
        private bool bAddToList = true;
        internal TimeLineFieldCollection(TimeLine timeLine)
        {
            this.timeLine = timeLine;
        }

        public TimeLine TimeLine
        {
            get { return timeLine; }
        }

        public void Add(TimeLineField field)
        {
            // A field belongs to at most one collection, tracked by its collection reference.
            if (field.collection != null)
            {
                string strException = "";
                if (field.collection == this)
                    strException = "The specified TimeLine field was already added to this TimeLine";
                else
                    strException = "The specified TimeLine field is already a member of another TimeLine.\r\n"+
																   "An existing TimeLine field cannot be added, it only can be moved using the TimeLine's built-in user interface.";
                throw new InvalidOperationException(strException);
            }

            field.collection = this;
            // The index is taken before the add, so a field added to a list of three gets index 3,
            // its position. List.Add then runs OnInsertComplete, which sends the Add notice.
            field.index = this.Count;
            List.Add(field);
			if (field.ItemsImage)
				timeLine.SetItemsImageField(field);
		}

        public void AddRange(TimeLineField[] fields)
        {
            this.bAddToList = false;
            try
            {
            for (int i = 0; i < fields.Length; i++)
            {
                TimeLineField field = fields[i];
                if (field.collection != null)
                {
                    string strException = "";
                    if (field.collection == this)
                        strException = "The specified TimeLine field was already added to this TimeLine";
                    else
                        strException = "The specified TimeLine field is already a member of another TimeLine.\r\n" +
                                                                       "An existing TimeLine field cannot be added, it only can be moved using the TimeLine's built-in user interface.";
                    // A rejected field ends the loop; the fields before it stay added and are
                    // reported by the Clear notice below.
                    throw new InvalidOperationException(strException);
                }
                field.index = this.Count;
                field.collection = this;
                List.Add(field);
            }
            }
            finally
            {
            // Runs even when a field was rejected, restoring per-field notices and sending one
            // Clear notice for everything added so far.
            this.bAddToList = true;

            OXChangeCollection(null, EditType.Clear);
            }
        }

        public void Remove(TimeLineField field)
        {
            
            // Removing through List runs OnRemoveComplete, which detaches the field, sends the
            // Remove notice and renumbers the rest.
            if (List.Contains(field))
            {
                List.Remove(field);
            }
            // The items image field is reset whenever the given field has ItemsImage set, even if
            // that field was not in this list.
            if (field.ItemsImage)
                this.timeLine.SetItemsImageField(null);

        }
     
        public bool Contains(TimeLineField field)
        {
            return List.Contains(field);
        }

        public bool Contains(string fieldKey)
        {
            // Keys match here regardless of case, while the string indexer compares exactly: for a
            // field keyed "Start", Contains("start") is true but this["start"] throws.
            foreach (TimeLineField field in this)
                if (string.Compare(field.Key, fieldKey, true) == 0)
                    return true;

            return false;
        }

        protected override void OnRemoveComplete(int index, object value)
        {
            if (bAddToList)
            {
                ((TimeLineField) value).collection = null;
                ((TimeLineField) value).index = -1;
                OXChangeCollection((TimeLineField) value, EditType.Remove);
            }
			// Renumbering runs even with notices suppressed; removing index 1 of three fields
			// leaves the other two at 0 and 1.
			RefereshIndices(); 
        }

		private void RefereshIndices()
		{
			for (int i = 0; i < this.Count; i++)
				((TimeLineField)this.InnerList[i]).index = i;
		}

        protected override void OnClear()
        {
            if (bAddToList)
            {
                // Fields are detached before the list empties, so Add accepts them again
                // afterwards.
                foreach (TimeLineField field in List)
                {
                    field.collection = null;
                    field.index = -1;
                }
            }
        }

        protected override void OnClearComplete()
        {
            if (bAddToList)
            {
                OXChangeCollection(null, EditType.Clear);
            }
            // Runs whatever the flag, so after any clear no items image field remains set.
            timeLine.SetItemsImageField(null);
        }

        protected override void OnInsertComplete(int index, object value)
        {
            if (bAddToList)
            {
                // Only the exact TimeLineField type passes; for a derived type this throws, and
                // CollectionBase then takes the item back out of the list.
                if (value.GetType() != typeof(TimeLineField))
                    throw new System.InvalidCastException();
                
                OXChangeCollection((TimeLineField) value, EditType.Add);
            }
        }

        [Browsable(false)]
        public TimeLineField this[int index]
        {
            get { return (TimeLineField)List[index]; }
        }

        [Browsable(false)]
        public TimeLineField this[string key]
        {
            get
            {
                foreach (TimeLineField field in List)
                    if (field.Key == key)
                        return field;

                // Reached when no key matches exactly, including when the collection is empty.
                throw new ArgumentOutOfRangeException("There is no field in the collection associated with the specified key: " + key + " .");
            }
        }


        internal void OXChangeCollection(TimeLineField field, EditType edit)
        {
            // Clear notices pass a null field; nothing is sent when the collection has no
            // TimeLine.
            if (timeLine != null)
                timeLine.UpdateFieldColumn(field, edit);
        }
    }
}
