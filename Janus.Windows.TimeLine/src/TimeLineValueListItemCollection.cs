using System;
using System.IO;
using System.Collections;
using System.Drawing;
using System.ComponentModel;
using JanusXmlSerializableBase = Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.TimeLine
{
	/// <summary>
	/// Represents a collection of <see cref="TimeLineValueListItem"/> objects for the <see cref="ValueList"/> property of the <see cref="TimeLineField"/> object.
	/// </summary>
	public class TimeLineValueListItemCollection: System.Collections.ICollection, ITypedList, JanusXmlSerializableBase
	{
		#region Implementation of IJanusXmlLayoutsSupport
		string JanusXmlSerializableBase.Identifier
		{
			get { return null; }
		}

		bool JanusXmlSerializableBase.IsCollection
		{
			get { return true; }
		}
		
		void JanusXmlSerializableBase.Deserialize(JanusLayoutReader info)
		{
			// Deserialize replaces the whole list rather than merging into the existing items.
			_array = new ArrayList();
			// A layout that omits ReplaceValues reads back as true, matching the field default, so
			// Serialize only writes the value when it is false.
			_replaceValues = (bool)JanusLayoutReader.GetPropertyValue(info, "ReplaceValues", typeof(bool), true);
			int i = 0;
			// Items are read under consecutive keys "Item0", "Item1" and so on; reading stops at
			// the first missing key, so a gap in the numbering drops every later item.
			TimeLineValueListItem item = (TimeLineValueListItem)Janus.Windows.Common.Layouts.JanusLayoutReader.GetPropertyValue(info, "Item" + i, typeof(TimeLineValueListItem), null);
			while (item != null)
			{
				this._array.Add(item);
				item.Owner = this;
				i++;
				item = (TimeLineValueListItem)Janus.Windows.Common.Layouts.JanusLayoutReader.GetPropertyValue(info, "Item" + i, typeof(TimeLineValueListItem), null);
			}
		}
		
		void JanusXmlSerializableBase.Serialize(JanusLayoutWriter info)
		{
			// Only the non-default false is written; see the default passed to GetPropertyValue in
			// Deserialize.
			if (!_replaceValues)
				info.AddValue("ReplaceValues", _replaceValues);
			int i = 0;
			foreach (TimeLineValueListItem item in this)
			{
				// Keys must stay consecutive from zero so Deserialize can find every item; for
				// three items the keys are "Item0", "Item1" and "Item2".
				info.AddValue("Item" + i, item);
				i++;
			}
		}
		#endregion

		private	ArrayList	_array = new ArrayList();
		internal TimeLineField owner;
		private bool _replaceValues = true;

		/// <summary>
		/// Initializes a new instance of the <see cref="TimeLineValueListItemCollection"/> class.
		/// </summary>
		public TimeLineValueListItemCollection()
		{
			_array = new ArrayList();
		}
		internal TimeLineValueListItemCollection(Janus.Windows.TimeLine.TimeLineField field)
		{                                                                                           
            this.owner = field;
            _array = new ArrayList();
        }
		internal Janus.Windows.TimeLine.TimeLine GetOwner()                                                 
        {                                                                             
            if (this.owner == null)                                                   
                return null;                               
            return this.owner.TimeLine;                                                        
        }                                                                             
		/// <summary>
		/// Populates the <see cref="ValueList"/> collection.
		/// </summary>
		/// <param name="list">The list that serves as source for the <see cref="ValueList"/> collection.</param>
		public void PopulateValueList(IEnumerable list)
		{
			PopulateValueList(list, "", "", "", Color.Empty, Size.Empty);
		}

		/// <summary>
		/// Populates the <see cref="ValueList"/> collection.
		/// </summary>
		/// <param name="list">The list that serves as source for the <see cref="ValueList"/> collection.</param>
		/// <param name="textMember">Represents the name of the property that will be populated in the <see cref="TimeLineValueListItem.Text"/> property of the elements in the collection.</param>
		public void PopulateValueList(IEnumerable list, string textMember)
		{
			PopulateValueList(list, "", textMember, "", Color.Empty, Size.Empty);
		}

		/// <summary>
		/// Populates the <see cref="ValueList"/> collection.
		/// </summary>
		/// <param name="list">The list that serves as source for the <see cref="ValueList"/> collection.</param>
		/// <param name="valueMember">Represents the name of the property that will be populated in the <see cref="TimeLineValueListItem.Value"/> property of the elements in the collection.</param>
		/// <param name="textMember">Represents the name of the property that will be populated in the <see cref="TimeLineValueListItem.Text"/> property of the elements in the collection.</param>
		public void PopulateValueList(IEnumerable list, string valueMember, string textMember)
		{
			PopulateValueList(list, valueMember, textMember, "", Color.Empty, Size.Empty);
		}
		/// <summary>
		/// Populates the <see cref="ValueList"/> collection.
		/// </summary>
		/// <param name="list">The list that serves as source for the <see cref="ValueList"/> collection.</param>
		/// <param name="valueMember">Represents the name of the property that will be populated in the <see cref="TimeLineValueListItem.Value"/> property of the elements in the collection.</param>
		/// <param name="textMember">Represents the name of the property that will be populated in the <see cref="TimeLineValueListItem.Text"/> property of the elements in the collection.</param>
		/// <param name="imageMember">Represents the name of the property that will be populated in the <see cref="TimeLineValueListItem.Image"/> property of the elements in the collection.</param>
		/// <param name="imageMaskColor">Represents the <see cref="Color"/> that will be used as transparent color in the <see cref="TimeLineValueListItem.Image"/> property of the elements in the collection.</param>
		/// <param name="imageSize">Represents the <see cref="Size"/> that will be used for resizing the <see cref="TimeLineValueListItem.Image"/> property of the elements in the collection.</param>
		public void PopulateValueList(IEnumerable list, string valueMember, string textMember, string imageMember, Color imageMaskColor, Size imageSize)
		{

			// Populating always starts from an empty list; unlike Clear, the old items keep their
			// owner and no invalidation happens.
			this._array.Clear();

			System.ComponentModel.PropertyDescriptor valuePropertyDescriptor = null;
			System.ComponentModel.PropertyDescriptor textPropertyDescriptor = null;
			System.ComponentModel.PropertyDescriptor imagePropertyDescriptor = null;
			bool initialized = false;
			foreach(object objListItem in list)
			{
				// Descriptors are resolved from the first element only, so every element of the
				// list is assumed to share that element's properties.
				if (!initialized)
				{
					System.ComponentModel.PropertyDescriptorCollection pdc = System.ComponentModel.TypeDescriptor.GetProperties(objListItem);
					// An empty member name leaves its descriptor null, which selects the fallback
					// below: ToString for text, the element itself for the value, no image.
					if (valueMember.Length > 0)
					{
						valuePropertyDescriptor = pdc.Find(valueMember, true);                            
					}
					if (textMember.Length > 0)
					{
						textPropertyDescriptor = pdc.Find(textMember, true);
					}

					if (imageMember.Length > 0)
					{
						imagePropertyDescriptor = pdc.Find(imageMember, true);
					}
				}
                
				string text = string.Empty;
				if (textPropertyDescriptor != null)
				{
					// The text property must hold a string or null; any other type makes this cast
					// throw.
					text = (string)textPropertyDescriptor.GetValue(objListItem);
				}
				else
				{
					text = objListItem.ToString();
				}

				Image image = null;
				if (imagePropertyDescriptor != null)
				{
					object imageValue = imagePropertyDescriptor.GetValue(objListItem);
					if (!Utilities.IsNull(imageValue))
					{                                
						// A byte array is decoded as encoded image data; data that cannot be
						// decoded leaves the entry without an image instead of failing the whole
						// population.
						if (imagePropertyDescriptor.PropertyType== typeof(byte[]))
						{
							byte[] imageBits = (byte[])imageValue;
							MemoryStream ms = new MemoryStream(imageBits, 0, imageBits.Length, true, true);
							ms.Position = 0;
							try
							{
								using (Image streamImage = Image.FromStream(ms))
								{
									image = new Bitmap(streamImage);
								}
							}
							catch 
							{
								image = null;
							}
							ms.Close();
							ms = null;
							imageBits = null;
						}
						else
						{
							try
							{
								image = (Image)imageValue;
							}
							catch
							{
								image = null;
							}
						}
					}                            
				}

				if (image != null)
				{                            
					// A new bitmap is made only when resizing or masking is asked for, so the
					// source image is never changed by MakeTransparent.
					if (!imageSize.IsEmpty || !imageMaskColor.IsEmpty)
					{ 
						Bitmap _bitmap;

						if (!imageSize.IsEmpty)
						{
							_bitmap = new Bitmap(image, imageSize);
						}
						else
						{
							_bitmap = new Bitmap(image);
						}

						if (!imageMaskColor.IsEmpty)                                                       
						{
							_bitmap.MakeTransparent(imageMaskColor);       
						}

						image = _bitmap;
					}
				}

				if (valuePropertyDescriptor != null)
				{
					object value = null;
					value = valuePropertyDescriptor.GetValue(objListItem);
					// Elements whose value member is null are skipped entirely, because Add
					// rejects items with a null value.
					if (value != null)
					{
						this.Add(value, text, image);
					}
				}
				else
				{
					this.Add(objListItem, text, image);
				}                        
			}
		}
		/// <summary>
		/// Add an object to the end of ValueListItemCollection.
		/// </summary>
		/// <param name="item">An object to be added to the end of  ValueListItemCollection. Neither the item nor its value can be null.</param>
		public void Add(TimeLineValueListItem item)
		{
			if(item == null)
				throw new ArgumentNullException("item", "The item cannot be null.");

			// An item may belong to only one collection at a time; Remove clears the owner so the
			// item can be added elsewhere.
			if (item.Owner != null)
				throw new InvalidOperationException("This item is already part of another ValueListItem collection");

			if (item.Value == null)
				throw new InvalidOperationException("The value object specified cannot be null");
			
			this._array.Add(item);
			item.Owner = this;
			Invalidate();
		}
        void Invalidate()
		{
            if (this.owner != null)
            {
                Janus.Windows.TimeLine.TimeLine timeLine = this.owner.TimeLine;
                if (timeLine != null)
                    timeLine.Invalidate();
            }
        }
		/// <summary>
		/// Adds the TimeLineValueListItems to the end of the TimeLineValueListItem collection.
		/// </summary>
		/// <param name="items">TimeLineValueListItem array</param>
		public void AddRange(TimeLineValueListItem[] items)
		{
			// Unlike Add, this applies none of the null, owner or value checks to the items.
			foreach(TimeLineValueListItem item in items)
			{                        
				this._array.Add(item);
                item.Owner = this;
			}
            Invalidate();
		}
		
		/// <summary>
		/// Private adds skip the checks and the repaint that the public Add performs; callers are
		/// expected to invalidate themselves if needed.
		/// </summary>
		private void Add(object value, string text, int image)
		{
			TimeLineValueListItem item = new TimeLineValueListItem(value, text, image);
			this._array.Add(item);
            item.Owner = this;
		}
		private void Add(object value, string text, Image image)
		{
			TimeLineValueListItem item = new TimeLineValueListItem(value, text, -1);
			item.Image = image;
			this._array.Add(item);
            item.Owner = this;
		}
		/// <summary>
		/// Gets an element of the collection by its index.
		/// </summary>
		public TimeLineValueListItem this[int index]
		{
			get
			{
				return (TimeLineValueListItem)this._array[index];
			}
		}

		/// <summary>
		/// Indexer for the collection, accepting the value of the item.
		/// </summary>
		public TimeLineValueListItem this[object value]
		{
			get
			{
				foreach (TimeLineValueListItem item in this._array)
				{
					// Returns the first match in list order, so with duplicate values later items
					// are never found here.
					if (Utilities.CompareValues(value, item.Value, null, true) == 0)
						return item;
				}
				return null;
			}
		}

		/// <summary>
		/// Indexer for the collection, accepting the display string as a string.
		/// </summary>
		public TimeLineValueListItem this[string text]
		{
			get
			{
				foreach (TimeLineValueListItem item in this._array)
				{
					// Text matching ignores case; "ABC" finds an item whose text is "abc".
					if (string.Compare(item.Text,text, true) == 0)
						return item;
				}
				return null;
			}
		}
		/// <summary>
		/// Returns the index of a particular TimeLineValueListItem in the collection. If the item is not found, returns -1.
		/// </summary>
		/// <param name="item">The TimeLineValueListItem to look for in the collection.</param>
		/// <returns>Integer index of the ValueListItem.</returns>
		public int IndexOf(TimeLineValueListItem item)
		{
			if (item == null)
				return -1;
            return this._array.IndexOf(item);
		}
		/// <summary>
		/// Sorts the TimeLineValueListItemCollection.
		/// </summary>
		public void Sort()
		{
			ValueListItemComparer sorter = new ValueListItemComparer();
			_array.Sort(sorter);  
		}

		/// <summary>
		/// Remove a ValueListItem from the collection.
		/// </summary>
		/// <param name="item">The TimeLineValueListItem to remove.</param>
		public void Remove(TimeLineValueListItem item)
		{
			this._array.Remove(item);
            item.Owner = null;
			Invalidate();
		}

		/// <summary>
		/// Clear the whole collection.
		/// </summary>
		public void Clear()
		{
			// Remove shifts later items down, so the index is stepped back to reread the same
			// slot; each removal also repaints the owning timeline.
			for (int i = 0; i < this._array.Count; i++)
			{
				TimeLineValueListItem item = this[i];
				Remove(item);  
				i--;
			}
		}
        /// <summary>
        /// Returns the first item whose text starts with the given prefix, ignoring case; for "ab"
        /// the text "Abc" matches but "Xab" does not.
        /// </summary>
        internal TimeLineValueListItem GetitemAt(string text)
        {             
            foreach(TimeLineValueListItem item in _array)
            {
                string tmpStr = item.Text;
                // The length check keeps the substring compare from reading past the end of a
                // shorter item text.
                if (tmpStr.Length >= text.Length && String.Compare(tmpStr, 0, text, 0, text.Length, true) == 0)
                {
                    return item;
                }
            }
            return null;
        }
		
		/// <summary>
		/// Gets or sets a value indicating whether the values of the collection replace the field values.
		/// </summary>
		/// <value>It has <b>true</b> as default value for this property.</value>
		public bool ReplaceValues
		{
			get
			{                
				return _replaceValues;                
			}
			set
			{
				_replaceValues = value;
			}
		}

		#region ITypedList Members

		/// <summary>
		/// Only the top level describes properties, those of TimeLineValueListItem; nested property
		/// paths return null.
		/// </summary>
		PropertyDescriptorCollection ITypedList.GetItemProperties(PropertyDescriptor[] properties)
		{
			if (properties == null)
			{
				return TypeDescriptor.GetProperties(typeof (TimeLineValueListItem));
			}
            return null;
		}

		string ITypedList.GetListName(PropertyDescriptor[] properties)
		{
			if (properties == null)
			{
				return "Janus.Windows.TimeLine.TimeLineValueListItem";
			}
			return "";
		}

		#endregion

		#region ICollection Members

		/// <summary>
		/// Copies the elements of the collection to a Array, starting at a particular Array index.
		/// </summary>
		/// <param name="array">The Array that is the destination of the elements copied from the collection. The Array must have zero-based indexing.</param>
		/// <param name="index">The zero-based index in array at which copying begins.</param>
		public void CopyTo(Array array, int index)
		{
			this._array.CopyTo(array, index);
		}

		/// <summary>
		/// Gets the number of elements contained in the collection.
		/// </summary>
		public int Count
		{
			get
			{                
				return this._array.Count;
			}
		}

		/// <summary>
		/// Gets a value indicating whether access to the collection is synchronized (thread-safe).
		/// </summary>
		public bool IsSynchronized
		{
			get
			{                
				return this._array.IsSynchronized;
			}
		}

		/// <summary>
		/// Gets a value indicating whether the collection is read-only.
		/// </summary>
		public bool IsReadOnly
		{
			get
			{                
				return this._array.IsReadOnly;
			}
		}

		/// <summary>
		/// Gets an object that can be used to synchronize access to the collection.
		/// </summary>
		public object SyncRoot
		{
			get
			{                
				return this._array.SyncRoot;
			}
		}

		#endregion

		#region IEnumerable Members

		/// <summary>
		/// Returns an enumerator that can iterate through the collection.
		/// </summary>
		/// <returns>Returns an enumerator over the items of the collection.</returns>
		public IEnumerator GetEnumerator()
		{
			return this._array.GetEnumerator();
		}

    #endregion
	}
	
}
