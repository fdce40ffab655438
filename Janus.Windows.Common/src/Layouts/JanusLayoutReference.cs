/*
 * Pairs an identifier with an object instance and stores them in a layout as a "RefId" value plus
 * a raw "Instance" value. The collection holds these references and writes them as numbered
 * "Entry0", "Entry1", … properties, reading them back in the same numbering. Lookup by identifier
 * ignores case using the invariant culture and returns the first match. Contains(string),
 * Remove(string) and identifier generation all build on that lookup.
 */
using System;
using System.ComponentModel;
using System.Collections;
using System.Globalization;

namespace Janus.Windows.Common.Layouts
{
	/// <summary>
	/// The converter builds an InstanceDescriptor from the (string, object) constructor, so the
	/// designer recreates a reference from ReferenceId and Instance alone.
	/// </summary>
	[TypeConverter(typeof(JanusLayoutReferenceConverter))]
	[System.Runtime.InteropServices.ComVisible(false)]
    public class JanusLayoutReference : IJanusXmlLayoutsSupport
    {    
		// Used for storing the added object
		private object _Instance;
        private string _Identifier;

        string IJanusXmlLayoutsSupport.Identifier
        {
            get { return _Identifier; }
        }

        bool IJanusXmlLayoutsSupport.IsCollection
        {
            get { return false; }
        }

        /// <summary>
        /// A missing "RefId" falls back to "" through the default value. _Instance is assigned only
        /// when an "Instance" value exists; otherwise it keeps its current value, which is null on
        /// a reference built by the internal constructor.
        /// </summary>
        void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
        {
            _Identifier = (string)JanusLayoutReader.GetPropertyValue(info, "RefId", typeof(string), "");
            PropertyValue p = info["Instance"];
            if (p != null)
                _Instance = p.GetValue();
        }

        void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
        {
            // An empty identifier writes no "RefId", and Deserialize turns that absence back into
            // "". The instance is written as a raw value rather than being serialized again.
            if (_Identifier.Length > 0)
                info.AddValue("RefId", _Identifier);

            if (_Instance != null)
            {
                PropertyValue p = new PropertyValue("Instance", _Instance);
                p.IsRawValue = true;
                info.AddValue(p);
            }
        }

        /// <summary>
        /// Starting from "" gives Serialize a string for its Length check when the collection's
        /// Deserialize creates references this way.
        /// </summary>
        internal JanusLayoutReference()
        {
            _Identifier = "";
        }

		public JanusLayoutReference(string referenceId, object instance)
		{
            _Identifier = referenceId;
            _Instance = instance;
		}
		
		public string ReferenceId 
		{
			get { return _Identifier; }
			set { _Identifier = value; }
		}
		
		/// <summary>
		/// Returns an instance of a control that implements the used serialization interface.
		/// </summary>
		public  object Instance
		{
			get { return _Instance; }
		}
	}
    
	public class JanusLayoutReferenceCollection : CollectionBase, IJanusXmlLayoutsSupport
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
        /// Entries are read from index 0 upward and reading stops at the first missing index. For
        /// example, with Entry0, Entry1 and Entry3 present, only two references load. Loaded
        /// references are appended to the existing contents, not substituted for them.
        /// </summary>
        void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
        {
            int i = 0;
            PropertyValue pv = info["Entry" + i];
            while (pv != null)
            {
                JanusLayoutReference reference = new JanusLayoutReference();
                pv.DeserializeObject(reference);
                InnerList.Add(reference);
                i++;
                pv = info["Entry" + i];
            }
        }

        void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
        {
            // Numbering starts at 0 in list order, which matches the sequence Deserialize expects.
            int i = 0;
            foreach (JanusLayoutReference c in this)
            {
                info.AddValue("Entry" + i, c);
                i++;
            }
        }

        public JanusLayoutReferenceCollection()
		{
		}

        public JanusLayoutReference Add(object instance)
        {
            return Add(GenerateIdentifier(), instance);
        }
       
        public JanusLayoutReference Add(string referenceId, object instance)
        {
            JanusLayoutReference reference = new JanusLayoutReference(referenceId, instance);
            Add(reference);
            return reference;
        }
        
        /// <summary>
        /// No duplicate check is made. A later reference with an identifier already present is
        /// shadowed by the string indexer, which returns the first match.
        /// </summary>
        public void Add(JanusLayoutReference reference)
        {
            InnerList.Add(reference);
        }

        public void AddRange(JanusLayoutReference[] references)
        {
            foreach (JanusLayoutReference entry in references)
                InnerList.Add(entry);
        }

        public JanusLayoutReference this[int index]
        {
            get { return (JanusLayoutReference)List[index]; }
        }

        public JanusLayoutReference this[string referenceId]
        {
            get 
            {
                foreach (JanusLayoutReference reference in this)
                {
                    // "ref1" matches "REF1". If nothing matches, the indexer returns null.
                    if (String.Compare(reference.ReferenceId, referenceId, true, System.Globalization.CultureInfo.InvariantCulture) == 0)
                        return reference;
                }
                return null;
            }
        }

        public bool Contains(string referenceId)
        {
            return (this[referenceId] != null);
        }

        public bool Contains(JanusLayoutReference reference)
        {
            return List.Contains(reference);
        }
       
        public int IndexOf(JanusLayoutReference reference)
        {
            return List.IndexOf(reference);
        }
        /// <summary>
        /// returns an Identifier that is not shared by other references in this collection
        /// </summary>
        /// <returns></returns>
        private string GenerateIdentifier()
        {
            // Candidates "LayoutReference1_", "LayoutReference2_", … are tried in turn. If 1_ and
            // 2_ are already taken, "LayoutReference3_" is returned.
            int i = 1;
            string result = "LayoutReference" + i + "_";
            while (this.Contains(result))
            {
                i++;
                result = "LayoutReference" + i + "_";
            }
            return result; 
        }

        public void Remove(string referenceId)
        {
            // Only the first reference matching the identifier is removed. An unknown identifier
            // does nothing.
            JanusLayoutReference reference = this[referenceId];
            if (reference != null)
                List.Remove(reference);
        }

        public void CopyTo(JanusLayoutReference[] array, int index)
        {
            List.CopyTo(array, index);
        }

        public void Remove(JanusLayoutReference reference)
        {
            InnerList.Remove(reference);
        }
    }           
}
