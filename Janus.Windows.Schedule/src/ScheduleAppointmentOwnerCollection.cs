using System;
using Janus.Windows.Common;
using System.Collections;
using System.Windows.Forms;

namespace Janus.Windows.Schedule
{
    /// <summary>
    /// Represents and collections of ScheduleAppointmentOwner objects
    /// </summary>
    public class ScheduleAppointmentOwnerCollection : CollectionBase, Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport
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
            // Clearing first detaches every existing owner through OnClear, so no old owner keeps
            // a link to this collection.
            this.Clear();

            //first we create the needed owners
            int i = 0;
            // Entries are read as ScheduleAppointmentOwner0, ScheduleAppointmentOwner1 and so on,
            // and reading stops at the first missing index. For example, with entries 0, 1 and 3,
            // only two owners are created.
            Common.Layouts.PropertyValue pv = info["ScheduleAppointmentOwner" + i];
            while (pv != null)
            {
                ScheduleAppointmentOwner owner = new ScheduleAppointmentOwner();
                // Owners are added to InnerList, which skips the duplicate-value check and change
                // notifications. A layout can therefore restore owners whose values repeat.
                this.InnerList.Add(owner);
                owner.owners = this;
                owner.index = i;
                i++;
                pv = info["ScheduleAppointmentOwner" + i];
            }
            // All owners exist before any of them is deserialized, so that while they load, each
            // one already has its collection and index.
            i = 0;
            pv = info["ScheduleAppointmentOwner" + i];
            //now we deserialize the items
            while (pv != null)
            {
                pv.DeserializeObject(this[i]);
                i++;
                pv = info["ScheduleAppointmentOwner" + i];
            }
        }

        void Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.Serialize(Janus.Windows.Common.Layouts.JanusLayoutWriter info)
        {
            int i = 0;
            foreach (ScheduleAppointmentOwner owner in this)
            {
                // Writes the owners as numbered entries in collection order, which is the order
                // Deserialize uses to recreate them.
                info.AddValue("ScheduleAppointmentOwner" + i, owner);
                i++;
            }
        }

        #endregion

        internal Schedule schedule = null;

        internal ScheduleAppointmentOwnerCollection(Schedule schedule)
        {
            this.schedule = schedule;
        }

        /// <summary>
        /// Returns what <see cref="Schedule"/> control is using this instance.
        /// </summary>
        public Schedule Schedule
        {
            get { return this.schedule; }
        }

        /// <summary>
        /// Adds a value with the specified text to the collection.
        /// </summary>
        /// <param name="Value">An object.</param>
        /// <param name="text">A System.String representing the text of the value.</param>
        public void Add(object Value, string text)
        {
            ScheduleAppointmentOwner owner = new ScheduleAppointmentOwner(Value, text);
            this.Add(owner);
        }

        /// <summary>
        /// Adds a value and an <b>ImageIndex</b> with the specified text to the collection.
        /// </summary>
        /// <param name="Value">An object.</param>
        /// <param name="text">A System.String representing the text of the value.</param>
        /// <param name="imageIndex">The index in the <b>ImageList</b> object the image displayed for this value.</param>
        public void Add(object Value, string text, int imageIndex)
        {
            ScheduleAppointmentOwner owner = new ScheduleAppointmentOwner(Value, text, imageIndex);
            this.Add(owner);
        }

        /// <summary>
        /// Adds a ScheduleAppointmentOwner object to the collecion.
        /// </summary>
        /// <param name="owner">The ScheduleAppointmentOwner object to be added.</param>
        public void Add(ScheduleAppointmentOwner owner)
        {
            // An owner can belong to only one collection at a time; adding it twice to the same
            // collection or to a second collection throws.
            if (owner.owners != null)
            {
                string errMsg = "";
                if (owner.owners == this)
                    errMsg = "The specified ScheduleAppointmentOwner is already added in the collection.";
                else
                    errMsg = "The specified ScheduleAppointmentOwner is already added in another collection, and cannot be added in the current one.";
                throw new System.InvalidOperationException(errMsg);
            }

            // Validation happens before the owner is attached, so a duplicate value leaves both
            // the owner and the collection unchanged.
            this.ValidateValue(owner.Value);
            owner.owners = this;
            // The index is set before adding because the owner will end up at the current count.
            owner.index = this.List.Count;

            this.InnerList.Add(owner);

            this.OnChange();
        }

        /// <summary>
        /// Inserts a ScheduleAppointmentOwner object to the collecion.
        /// </summary>
        /// <param name="owner">The ScheduleAppointmentOwner object to be inserted.</param>
        public void Insert(int index, ScheduleAppointmentOwner owner)
        {
            // An index past the end becomes an append. A negative index is not adjusted here.
            if (index > this.List.Count)
                index = this.List.Count;

            if (owner.owners != null)
            {
                string errMsg = "";
                if (owner.owners == this)
                    errMsg = "The specified ScheduleAppointmentOwner is already added in the collection.";
                else
                    errMsg = "The specified ScheduleAppointmentOwner is already added in another collection, and cannot be added in the current one.";
                throw new System.InvalidOperationException(errMsg);
            }

            this.ValidateValue(owner.Value);

            owner.owners = this;
            owner.index = index;

            // This goes through List rather than InnerList, so OnInsertComplete raises the change.
            // The indexes of owners after the insertion point are renumbered afterwards.
            this.List.Insert(index, owner);
            this.UpdateIndexes();
        }

        /// <summary>
        /// Adds an array of ScheduleAppointmentOwner objects to the collection.
        /// </summary>
        /// <param name="owners">The source array.</param>
        public void AddRange(ScheduleAppointmentOwner[] owners)
        {
            // The owners are validated and added one at a time, so if one throws, the owners
            // before it stay in the collection. The change is raised only once, after the loop
            // completes.
            for (int i = 0; i < owners.Length; i++)
            {
                ScheduleAppointmentOwner owner = owners[i];

                if (owner.owners != null)
                {
                    string errMsg = "";
                    if (owner.owners == this)
                        errMsg = "The specified ScheduleAppointmentOwner is already added in the collection.";
                    else
                        errMsg = "The specified ScheduleAppointmentOwner is already added in another collection, and cannot be added in the current one.";
                    throw new System.InvalidOperationException(errMsg);
                }
                this.ValidateValue(owner.Value);

                owner.owners = this;
                owner.index = this.List.Count;

                this.InnerList.Add(owner);
            }
            this.OnChange();
        }

        private void OnChange()
        {
            schedule.CheckOwnersVisibility(true);
        }

        /// <summary>
        /// Gets the ScheduleAppointmentOwner object at the specified index.
        /// </summary>
        public ScheduleAppointmentOwner this[int index]
        {
            get { return (ScheduleAppointmentOwner)this.List[index]; }
        }

        /// <summary>
        /// Returns whether the collection contains an specific ScheduleAppointmentOwner object.
        /// </summary>
        public bool Contains(ScheduleAppointmentOwner owner)
        {
            return this.List.Contains(owner);
        }

        /// <summary>
        /// Returns the index of the specific ScheduleAppointmentOwner object.
        /// </summary>
        public int IndexOf(ScheduleAppointmentOwner owner)
        {
            return this.List.IndexOf(owner);
        }

        /// <summary>
        /// Returns whether the collection contains an ScheduleAppointmentOwner object with the specified text.
        /// </summary>
        public bool Contains(string ownerKey)
        {
            // This lookup ignores case, while the string indexer matches case exactly.
            foreach (ScheduleAppointmentOwner owner in this)
                if (string.Compare(owner.Key, ownerKey, true) == 0)
                    return true;

            return false;
        }

        /// <summary>
        /// Gets the first ScheduleappointmentOwner object with the specified text.
        /// </summary>
        public ScheduleAppointmentOwner this[string key]
        {
            get
            {
                foreach (ScheduleAppointmentOwner owner in this.List)
                    if (owner.Key == key)
                        return owner;

                throw new ArgumentOutOfRangeException("The number doesn't exist" + key + "the number should match for our group name");
            }
        }

        /// <summary>
        /// Gets the first ScheduleappointmentOwner object with the specified text.
        /// </summary>
        public ScheduleAppointmentOwner this[object value]
        {
            get
            {
                foreach (ScheduleAppointmentOwner owner in this.List)
                    if (owner.IsValueEqual(value))
                        return owner;

                throw new ArgumentOutOfRangeException("There is no Owner object in the collection with the specified value");
            }
        }

        protected override void OnInsertComplete(int index, object value)
        {
            this.OnChange();
        }

        protected override void OnRemoveComplete(int index, object value)
        {
            ScheduleAppointmentOwner owner = (ScheduleAppointmentOwner)value;
            owner.owners = null;
            owner.index = -1;

            this.OnChange();
            // Renumbers every owner so that Index stays equal to the position after a removal.
            this.UpdateIndexes();
        }

        protected override void OnClearComplete()
        {
            this.OnChange();
        }

        protected override void OnClear()
        {
            foreach (ScheduleAppointmentOwner owner in this.List)
            {
                owner.owners = null;
                owner.index = -1;
            }
            base.OnClear();
        }

        public void Remove(ScheduleAppointmentOwner owner)
        {
            owner.owners = null;
            owner.index = -1;

            this.List.Remove(owner);
        }

        private void UpdateIndexes()
        {
            for (int i = 0; i < this.Count; i++)
                this[i].index = i;
        }

        /// <summary>
        /// A null value is never treated as a duplicate, so any number of owners can have a null
        /// Value.
        /// </summary>
        internal void ValidateValue(object value)
        {
            foreach (ScheduleAppointmentOwner owner in this.List)
                if (owner.Value != null && value != null && owner.Value.Equals(value))
                {
                    string errMsg = "A Owner object with the same Value field is already assigned to the collection\r\n";
                    try
                    {
                        // Formatting can fail, for example when ToString throws; in that case the
                        // message without the value is kept.
                        errMsg = string.Format("A Owner object with the same Value \"{0}\" field is already assigned to the collection\r\n", value.ToString());
                    }
                    catch { }

                    throw new System.InvalidOperationException(errMsg);
                }

        }
    }
}
