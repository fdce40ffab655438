using System;
using System.Collections;
using System.Collections.Generic;
using Janus.Windows.Common.Layouts;
using Janus.Windows.Common;

namespace Janus.Windows.Common
{
	/// <summary>
	/// Defines a collection of <see cref="JanusCustomProperty"/>
	/// </summary>
	public class JanusCustomPropertyCollection : IList, IJanusXmlLayoutsSupport
	{
		#region Private members
		ArrayList _list;
		#endregion

		#region Constructors


        /// <summary>
        /// Constructor.
        /// </summary>
        public JanusCustomPropertyCollection()
		{
            _list = new ArrayList();	
		}

		#endregion
				
		#region Methods


        /// <summary>
        /// Creates a new Custom property with the given name and value and adds it tothe current collection.
        /// </summary>
        /// <param name="name">The name of the Custom property.</param>
        /// <param name="value">The value of the Custom property</param>
        /// <returns>The JanusCustomProperty created and added to the collection</returns>
        /// <exception cref="ArgumentException">The method failed because the JanusCustomProperty name is null or empty</exception>
        /// <exception cref="InvalidOperationException">The method failed because there is already a property in the collection with the same name.</exception>
		public JanusCustomProperty Add(string name, object value)
		{
            // Null and empty names are rejected before the duplicate check, so the name lookup
            // never has to handle a null search key.
            if ((name == null) || (name.Length == 0))
                throw new ArgumentException("Name cannot be null or empty");
            // Names must be unique ignoring case and culture; "Color" and "COLOR" count as the
            // same property.
            if (Contains(name))
                throw new InvalidOperationException("The collection already contains a JanusCustomProperty with this name.");

            // The property is created already owned by this collection, so it never exists
            // detached from it.
            JanusCustomProperty property = new JanusCustomProperty(this, name, value);
            _list.Add(property);
            return property;
		}
        

        /// <summary>
        /// Adds a <see cref="JanusCustomProperty"/> to the collection.
        /// </summary>
        /// <param name="property">The property to add to the collection.</param>
        /// <returns>The index of the property in the collection.</returns>
        /// <exception cref="ArgumentException">The method failed because the JanusCustomProperty name is null or empty</exception>
        /// <exception cref="InvalidOperationException">The method failed because the JanusCustomProperty already belongs to a collection,
        ///or because there is already a property in the collection with the same name.</exception>
		public int Add(JanusCustomProperty property)
		{
            // A property belongs to at most one collection. Adding it again to its own collection
            // returns its current index instead of failing.
            if (property.CustomProperties != null)
            {
                if (property.CustomProperties == this)
                    return this.IndexOf(property);
                else
                    throw new InvalidOperationException("JanusCustomProperty already in collection.");
            }
            if ((property.Name == null) || (property.Name.Length == 0))
                throw new ArgumentException("Name cannot be null or empty");
            if (Contains(property.Name))
                throw new InvalidOperationException("The collection already contains a JanusCustomProperty with this name.");

            // Ownership is set only after every check has passed, so a rejected property stays
            // unowned.
            property.CustomProperties = this;
            return _list.Add(property);
		}


        /// <summary>
        /// Gets the number of <see cref="JanusCustomProperty"/> objects in this collection.
        /// </summary>
        public int Count { get { return _list.Count; } }


        /// <summary>
        /// Removes a <see cref="JanusCustomProperty"/> from the collection.
        /// </summary>
        /// <param name="propertyName">The property to remove from the collection.</param>
		public void Remove(string propertyName)
		{
            int index = IndexOf(propertyName);
            if (index != -1)
                RemoveAt(index);
		}


        /// <summary>
        /// Removes the specified instance of a <see cref="JanusCustomProperty"/> class.
        /// </summary>
        /// <param name="property">The instance of <see cref="JanusCustomProperty"/> to remove from the collection.</param>
        public void Remove(JanusCustomProperty property)
        {
            int index = IndexOf(property);
            if (index != -1)
                RemoveAt(index);
        }


        /// <summary>
        /// Removes the custom property that has the specified index, from the collection.
        /// </summary>
        /// <param name="index">Zero-based index of the custom property to remove.</param>
        /// <exception cref="System.ArgumentOutOfRangeException">Index is outside the bounds of the collection.</exception>
		public void RemoveAt(int index)
		{
            // The indexer runs first, so an out-of-range index throws before any ownership is
            // changed.
            JanusCustomProperty remove = this[index];
            // The property is detached before removal, which lets it be added to another
            // collection afterwards.
            remove.CustomProperties = null;            
            _list.RemoveAt(index);
		}


        /// <summary>
        /// Determines whether an <see cref="JanusCustomProperty"/> is part of the collection. 
        /// </summary>
        /// <param name="propertyName">The property to locate in the collection.</param>
        /// <returns>True if the <see cref="JanusCustomProperty"/> is found, otherwise false.</returns>
		public bool Contains(string propertyName)
		{
            return (this.IndexOf(propertyName) != -1);
		}


        /// <summary>
        /// Determines whether the specified instance of a <see cref="JanusCustomProperty"/>is part of the collection.
        /// </summary>
        /// <param name="property">The instance of <see cref="JanusCustomProperty"/> to locate in the collection.</param>
        /// <returns>True if the <see cref="JanusCustomProperty"/> is found, otherwise false.</returns>
		public bool Contains(JanusCustomProperty property)
        {
            return _list.Contains(property);
		}


        /// <summary>
        /// Locates the specified instance of a <see cref="JanusCustomProperty"/> in the collection.
        /// </summary>
        /// <param name="property">The <see cref="JanusCustomProperty"/> to locate in the collection.</param>
        /// <returns>The zero-based index of the located <see cref="JanusCustomProperty"/> if 
        ///the <see cref="JanusCustomProperty"/> is found in the collection; otherwise, -1.</returns>
		public int IndexOf(JanusCustomProperty property)
		{
            return _list.IndexOf(property);
		}


        /// <summary>
        /// Determines the index of a specific item in the collection, by its name.
        /// </summary>
        /// <param name="propertyName">The name of the item to locate in the collection.</param>
        /// <returns>The zero-based index of the <see cref="JanusCustomProperty"/> if found, otherwise -1.</returns>
		public int IndexOf(string propertyName)
		{
			// This is a linear scan comparing names case-insensitively with the invariant culture;
			// it returns the first match, or -1 for an empty collection.
			for (int i = 0; i < _list.Count; i++)
			{
                JanusCustomProperty property = (JanusCustomProperty)_list[i];
			    if (string.Compare(property.Name, propertyName, true, System.Globalization.CultureInfo.InvariantCulture) == 0)
			        return i;
			}
			
			return -1;
		}


        /// <summary>
        /// Gets a JanusCustomProperty with the given name.
        /// </summary>
        public JanusCustomProperty this[string name]
        {
            get
            {
                int index = IndexOf(name);
                return (index == -1) ? null : (JanusCustomProperty)_list[index];                
            }
        }
        

        /// <summary>
        /// Gets the <see cref="JanusCustomProperty"/> with the specified index.
        /// </summary>
        public JanusCustomProperty this[int index]
        {
            get
            {
                return (JanusCustomProperty)_list[index];
            }
        }


        /// <summary>
        /// Removes all the items in the collection.
        /// </summary>
        public void Clear()
        {
            // Every property is detached before the list is emptied, so none keeps a reference to
            // this collection.
            foreach (JanusCustomProperty property in _list)
            {
                property.CustomProperties = null;
            }
            _list.Clear();
        }

 
		#endregion
	
        #region ICollection Members
		
        void ICollection.CopyTo(Array array, int index)
        {
            _list.CopyTo(array, index);
        }
         
        
        bool ICollection.IsSynchronized
        {
            get { return _list.IsSynchronized; }
        }


        object ICollection.SyncRoot
        {
            get { return _list.SyncRoot; }
        }

        #endregion

        #region IEnumerable Members
    
		IEnumerator IEnumerable.GetEnumerator()
		{
            return _list.GetEnumerator();
		}

		#endregion

        #region IList Members

        /// <summary>
        /// A null value is rejected here; a value of any other type fails the cast and throws
        /// InvalidCastException.
        /// </summary>
        int IList.Add(object value)
        {
            if (value == null)
                throw new ArgumentNullException();
            return this.Add((JanusCustomProperty)value);    
        }
				
		bool IList.Contains(object value)
		{
            // This compares by reference through the list, not by name.
            return _list.Contains(value);
		}

		int IList.IndexOf(object value)
		{
            return _list.IndexOf(value);
		}

		void IList.Insert(int index, object value)
		{
            // Insert is not supported, and neither is the indexer setter, so items can only be
            // appended through Add.
            throw new NotSupportedException(); 
		}


        bool IList.IsFixedSize
		{
			get { return false; }
		}
 
        
        bool IList.IsReadOnly
		{
			get { return false; }
		}				

        

        void IList.Remove(object value)
        {
            // A value that is not a JanusCustomProperty fails the cast; a property that is not in
            // the collection is ignored.
            this.Remove((JanusCustomProperty)value);    
        }
		
		
        object IList.this[int index]
		{
			get
			{
                return _list[index];
			}
			set
			{
                throw new NotSupportedException();
			}
		}

        #endregion

        #region IJanusXmlLayoutsSupport Members
		
        string IJanusXmlLayoutsSupport.Identifier
        {
            // A null identifier together with IsCollection true tells the layout writer to treat
            // this object as a list of items.
            get { return null; }
        }


        bool IJanusXmlLayoutsSupport.IsCollection
        {
            get { return true; }
        }


        /// <summary>
        /// Items are read as CustomProperty0, CustomProperty1 and so on until the first missing
        /// key, so a gap ends the load. For example, with keys 0, 1 and 3 present, only two items
        /// are read.
        /// </summary>
        void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
        {
            int index = 0;
            PropertyValue info1 = info["CustomProperty" + index];
            while (info1 != null)
            {
                JanusCustomProperty property = new JanusCustomProperty();
                info1.DeserializeObject(property);
                // This adds straight to the list, skipping Add's name and duplicate checks, so the
                // collection holds exactly what the layout contains. Items are appended after any
                // existing ones.
                _list.Add(property);
                property.CustomProperties = this;
                
                index++;
                info1 = info["CustomProperty" + index];
            }
        }


        void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
        {
            int index = 0;

            foreach (JanusCustomProperty property in this)
            {
                // Keys are numbered from 0 in list order with no gaps, which matches the
                // sequential read in Deserialize.
                info.AddValue("CustomProperty" + index, property);
                index++;
            }
        }

		#endregion
    }
}
