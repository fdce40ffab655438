using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing.Design;
using Janus.Windows.Common;
using System.Xml.Serialization;
using Janus.Windows.Common.Layouts;
using Janus.Windows.Schedule.Design;
using System.Windows.Forms;

namespace Janus.Windows.Schedule
{
	/// <summary>
	/// Represents a field in a ScheduleAppointment.
	/// </summary>
	[TypeConverter(typeof(ScheduleFieldConverter))]
	public class ScheduleField : IJanusXmlLayoutsSupport, IJanusField
	{
		#region IJanusXmlLayoutsSupport Members

		string IJanusXmlLayoutsSupport.Identifier
		{
			get { return key; }
		}

		bool IJanusXmlLayoutsSupport.IsCollection
		{
			get { return false; }
		}

		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
		{
			// Each value falls back to its field's initial default when absent, matching
			// Serialize, which writes only values that differ from those defaults.
			dataMember = (string) JanusLayoutReader.GetPropertyValue(info, "DataMember", typeof(string), string.Empty);
			dataMemberMapping = (DataMemberMapping) JanusLayoutReader.GetPropertyValue(info, "DataMemberMapping", typeof(DataMemberMapping), DataMemberMapping.Custom);
			typeCode = (TypeCode) JanusLayoutReader.GetPropertyValue(info, "TypeCode", typeof(TypeCode), TypeCode.String);
			key = (string) JanusLayoutReader.GetPropertyValue(info, "Key", typeof(string), string.Empty);
			includeInCopy = (bool) JanusLayoutReader.GetPropertyValue(info, "IncludeInCopy", typeof(bool), false);

			// Type
			string typeStr = (string) JanusLayoutReader.GetPropertyValue(info, "Type", typeof(string), null);
			// A stored type name is applied only when the loaded TypeCode is Object. If it is not
			// Object, or the name cannot be resolved, the type falls back to null, which Type
			// reports as object.
			if (typeStr != null && this.TypeCode == TypeCode.Object)
			{
				try
				{
					// Goes through the Type setter, which throws unless typeCode is already
					// Object; that is why TypeCode is loaded before this step.
					this.Type = Type.GetType(typeStr);
				}
				catch
				{
					this.type = null;
				}
			}
			else
			{
				this.type = null;
			}
		}

		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
			// Compared against the empty string, so an empty member is left out and loads back as
			// the empty default.
			if (dataMember != string.Empty)
				info.AddValue("DataMember", dataMember);
			if (dataMemberMapping != DataMemberMapping.Custom)
				info.AddValue("DataMemberMapping", dataMemberMapping);
			if (key != string.Empty)
				info.AddValue("Key", key);

			if (this.TypeCode != TypeCode.String)
				info.AddValue("TypeCode", typeCode);

			// Type is written only for Object fields with a concrete type, so a null or object
			// type round-trips as absent and loads back as null.
			if (this.TypeCode == TypeCode.Object && this.Type != typeof(object))
				info.AddValue("Type", this.Type.FullName);

			if (this.IncludeInCopy)
				info.AddValue("IncludeInCopy", this.IncludeInCopy);
		}

		#endregion

		#region Local Variables

		private string dataMember = "";
		private bool compareIgnoreCase = true;
		private DataMemberMapping dataMemberMapping = DataMemberMapping.Custom;
		internal int index = -1;
		internal ScheduleFieldCollection collection = null;
		internal TypeCode typeCode = TypeCode.String;
		private Type type = null;
		private string key = "";
		private bool includeInCopy = false;

		#endregion

		#region Constructor

		/// <summary>
		/// Creates a new instance of the ScheduleField class.
		/// </summary>
		public ScheduleField()
		{
		}

		/// <summary>
		/// Creates a new instance of the ScheduleField class.
		/// </summary>
		/// <param name="dataMember">The DataMember of a field to create.</param>
		public ScheduleField(string dataMember)
		{
			this.dataMember = dataMember;
			this.key = dataMember;
		}

		#endregion

		#region Public Methods

		/// <summary>
		/// Indicates the name of a property in the data source from which the field gets its data.
		/// </summary>
		[Description("Indicates the name of a property in the data source from which the field gets its data."), DefaultValue(""), Editor(typeof(DataMemberEditor), typeof(UITypeEditor))]
		public string DataMember
		{
			get
			{
				// A mapped field reads its member name from the schedule's current setting; the
				// stored dataMember is returned only for Custom fields or when the field is not in
				// a schedule.
				if (this.dataMemberMapping != DataMemberMapping.Custom && this.Schedule != null)
				{
					switch (this.dataMemberMapping)
					{
						case DataMemberMapping.EndTimeMember:
							return this.Schedule.GetEndTimeMember();

						case DataMemberMapping.StartTimeMember:
							return this.Schedule.GetStartTimeMember();

						case DataMemberMapping.OwnerMember:
							return this.Schedule.GetOwnerMember();

						case DataMemberMapping.TextMember:
							return this.Schedule.GetTextMember();

						case DataMemberMapping.DescriptionMember:
							return this.Schedule.GetDescriptionMember();

					}
				}

				return dataMember;
			}
			set
			{
				// Setting a data member on a mapped field switches it back to Custom and stores
				// the value even when it equals the current mapped name, so the field stops
				// following the schedule's mapped member.
				if (this.dataMemberMapping != DataMemberMapping.Custom)
				{
					this.dataMemberMapping = DataMemberMapping.Custom;
					this.dataMember = value;
					if (this.Schedule != null)
					{
						// A filter that uses this field is reset before rebinding, so it is not
						// applied against the changed binding.
						if (this.Schedule.FilterConditionApplied != null && this.Schedule.FilterConditionApplied.ReferenceColumnOf(this))
							this.Schedule.ResetFilterCondition();
						this.Schedule.RebindFields();
					}
				}
				else
					if (this.dataMember != value)
				{
					// A key still equal to the old data member is treated as derived from it: it
					// is cleared here and rebuilt from the new member below, so renaming "Start"
					// to "Begin" moves the key from "Start" to "Begin". A custom key is kept.
					if (key == dataMember)
						key = "";
					this.dataMember = value;
					if (key == "")
						key = dataMember;
					if (this.Schedule != null)
					{
						if (this.Schedule.FilterConditionApplied != null && this.Schedule.FilterConditionApplied.ReferenceColumnOf(this))
							this.Schedule.ResetFilterCondition();
						this.Schedule.RebindFields();
					}
				}
			}
		}

		/// <summary>
		/// Indicates whether the casing should be ignored when comparing text.
		/// </summary>
		[Description("Indicates whether the casing should be ignored when comparing text."), DefaultValue(true)]
		public bool CompareIgnoreCase
		{
			get { return compareIgnoreCase; }
			set
			{
				if (compareIgnoreCase != value)
				{
					compareIgnoreCase = value;
					if (this.Schedule != null)
					{
						if (this.Schedule.FilterConditionApplied != null && this.Schedule.FilterConditionApplied.ReferenceColumnOf(this))
							this.Schedule.ResetFilterCondition();
						this.Schedule.RebindFields();
					}
				}
			}
		}

		/// <summary>
		/// Specifies to which property of a ScheduleAppointment the field is bound to.
		/// </summary>
		[Description("Specifies to which property of a ScheduleAppointment the field is bound to."), DefaultValue(DataMemberMapping.Custom)]
		public DataMemberMapping DataMemberMapping
		{
			get { return dataMemberMapping; }
			set
			{
				if (this.dataMemberMapping != value)
				{
					this.dataMemberMapping = value;
					if (this.Schedule != null)
					{
						if (this.Schedule.FilterConditionApplied != null && this.Schedule.FilterConditionApplied.ReferenceColumnOf(this))
							this.Schedule.ResetFilterCondition();
						this.Schedule.RebindFields();
					}
				}
			}
		}

		/// <summary>
		/// Gets the PropertyDescriptor for the field.
		/// </summary>
		/// <returns>A System.ComponentModel.PropertyDescriptor instance, containing information about the field.</returns>
		internal PropertyDescriptor GetPropertyDescriptor()
		{
			try
			{
				if (this.Schedule != null)
					return this.Schedule.DataManager.GetItemProperties().Find(this.DataMember, true);
			}
			catch
			{
				return null;
			}

			return null;
		}

		/// <summary>
		/// Gets the index in the _Fields collection.
		/// </summary>
		/// <value>Returns the index in the _Fields collection.</value>
		[Browsable(false)]
		public int Index
		{
			get { return index; }
		}

		private void OnFieldChanged()
		{
			if (collection != null)
				collection.OnCollectionChanged(this, FieldEditType.Change);
		}

		private void RebindProperties()
		{
			if (collection != null)
				collection.Schedule.Invalidate();
		}

		/// <summary>
		/// Represents the TypeCode of the values in the field.
		/// </summary>
		[DefaultValue(TypeCode.String), Description("Represents the TypeCode of the values in the field.")]
		public TypeCode TypeCode
		{
			get
			{
				// Once attached and not loading, the schedule is the source of the type code and
				// the cached value is refreshed on each read; while loading or detached the stored
				// value stands.
				if (collection != null && !collection.Schedule.IsLoading)
					this.typeCode = collection.Schedule.GetFieldTypeCode(this);
				return this.typeCode;
			}
			set
			{
				// The type code may be changed only while detached or while the schedule is
				// loading.
				if (collection != null && !collection.Schedule.IsLoading)
					throw new InvalidOperationException("You can only set the TypeCode before the schedule is bound to a data source.");
				this.typeCode = value;
			}
		}

		/// <summary>
		/// Represents the Type of the values in the field.
		/// </summary>
		[Browsable(false)]
		public Type Type
		{
			get
			{
				// Reads TypeCode through the property so the schedule's current code decides
				// whether a custom type applies; the switch below then uses the refreshed field.
				if (this.TypeCode == TypeCode.Object)
				{
					if (type == null)
						return typeof(object);
					return type;
				}

				switch (typeCode)
				{
					case TypeCode.Boolean:
						return typeof(bool);

					case TypeCode.Byte:
						return typeof(byte);

					case TypeCode.Char:
						return typeof(char);

					case TypeCode.DateTime:
						return typeof(DateTime);

					case TypeCode.DBNull:
						return typeof(System.DBNull);

					case TypeCode.Decimal:
						return typeof(Decimal);

					case TypeCode.Double:
						return typeof(double);

					// TypeCode.Empty has no matching type, so callers can receive null.
					case TypeCode.Empty:
						return null;

					case TypeCode.Int16:
						return typeof(short);

					case TypeCode.Int32:
						return typeof(int);

					case TypeCode.Int64:
						return typeof(long);

					case TypeCode.SByte:
						return typeof(sbyte);

					case TypeCode.Single:
						return typeof(float);

					case TypeCode.String:
						return typeof(string);

					case TypeCode.UInt16:
						return typeof(ushort);

					case TypeCode.UInt32:
						return typeof(uint);

					case TypeCode.UInt64:
						return typeof(ulong);

					// Codes with no case here fall back to string, the same as the field's default
					// TypeCode.
					default:
						return typeof(string);
				}
			}
			set
			{
				if (typeCode != TypeCode.Object)
					throw new InvalidOperationException("You can only set the Type when the TypeCode is TypeCode.Object.");
				if (type == null || type != value)
				{
					type = value;
				}
			}
		}

        /// <summary>
        /// Indicates whether the <see cref="Type"/> property should be serialized.
        /// </summary>
        /// <returns><b>True</b>, if the property should be serialized, otherwise <b>False</b>.</returns>
        public bool ShouldSerializeType()
		{
			return (typeCode == TypeCode.Object && type != null);
		}

        /// <summary>
        ///  Resets the value of the <see cref="Type"/> property to the default Object.
        /// </summary>
		public void ResetType()
		{
			if (typeCode == TypeCode.Object)
			{
				type = null;
			}
		}

		/// <summary>
		/// Gets the Schedule this ScheduleField instance is belonging to.
		/// </summary>
		[Browsable(false)]
		public Schedule Schedule
		{
			get
			{
				if (collection != null)
					return collection.Schedule;
				return null;
			}
		}

		/// <summary>
		/// Represents the key used to identify this object in a colletion.
		/// </summary>
		[Description("Represents the key used to identify this object in a colletion."), DefaultValue("")]
		public string Key
		{
			get { return key; }
			set
			{
				key = value;
			}
		}

		/// <summary>
		/// Indicates whether the value of the field is also copied when the user is copying an appointment.
		/// </summary>
		[Description("Indicates whether the value of the field is also copied when the user is copying an appointment."), DefaultValue(false)]
		public bool IncludeInCopy
		{
			get { return this.includeInCopy; }
			set
			{
				this.includeInCopy = value;
			}
		}
		#endregion

		#region IJanusField Members

		bool Janus.Windows.Common.IJanusField.Supports(Janus.Windows.Common.FieldSupportedFeature feature)
		{
			return false;
		}

		JanusAggregateFunction Janus.Windows.Common.IJanusField.AggregateFunction
		{
			get
			{
				return JanusAggregateFunction.None;
			}
			set
			{
				throw new NotImplementedException();
			}
		}

		JanusCompareTarget Janus.Windows.Common.IJanusField.CompareTarget
		{
			get
			{
				return JanusCompareTarget.Text;
			}
			set
			{
				throw new NotImplementedException();
			}
		}

		JanusFormatMode Janus.Windows.Common.IJanusField.FormatMode
		{
			get
			{
				return JanusFormatMode.Default;
			}
			set
			{
				throw new NotImplementedException();
			}
		}

		System.Drawing.Image Janus.Windows.Common.IJanusField.Image
		{
			get
			{
				return null;
			}
			set
			{
				throw new NotImplementedException();
			}
		}

		JanusFormatMode Janus.Windows.Common.IJanusField.DefaultGroupFormatMode
		{
			get
			{
				return JanusFormatMode.Default;
			}
			set
			{
				throw new NotImplementedException();
			}
		}

		JanusGroupInterval Janus.Windows.Common.IJanusField.DefaultGroupInterval
		{
			get
			{
				return JanusGroupInterval.Text;
			}
			set
			{
				throw new NotImplementedException();
			}
		}

		string Janus.Windows.Common.IJanusField.DefaultGroupFormatString
		{
			get
			{
				return "";
			}
			set
			{
				throw new NotImplementedException();
			}
		}

		string Janus.Windows.Common.IJanusField.DefaultGroupPrefix
		{
			get
			{
				return "";
			}
			set
			{
				throw new NotImplementedException();
			}
		}

		/// <summary>
		/// The display name is the key; assignments are ignored.
		/// </summary>
		string Janus.Windows.Common.IJanusField.DisplayName
		{
			get
			{
				return this.key;
			}
			set
			{
			}
		}

		string Janus.Windows.Common.IJanusField.FormatString
		{
			get
			{
				return "";
			}
			set
			{
				throw new NotImplementedException();
			}
		}

		int Janus.Windows.Common.IJanusField.ImageIndex
		{
			get
			{
				return -1;
			}
			set
			{
				throw new NotImplementedException();
			}
		}

		Janus.Windows.Common.IJanusFieldOwner Janus.Windows.Common.IJanusField.Owner
		{
			get
			{
				return this.Schedule;
			}
		}

		bool Janus.Windows.Common.IJanusField.SupportGroupInterval(JanusGroupInterval groupInterval)
		{
			return false;
		}


		#endregion
	}

	/// <summary>
	/// Represents a collection of ScheduleFields.
	/// </summary>
	public class ScheduleFieldCollection : CollectionBase, Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport
	{
		#region IJanusXmlLayoutsSupport Members

		string IJanusXmlLayoutsSupport.Identifier
		{
			get { return null; }
		}

		bool IJanusXmlLayoutsSupport.IsCollection
		{
			get { return true; }
		}

		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
		{
			this.Clear();

			// First make sure all fields exist in the list.
			int count = 0;
			// First pass only creates and attaches empty fields for every consecutive "field0",
			// "field1", ... entry, so every index is valid before any field's own data is read.
			// Reading stops at the first missing number, so a gap drops all later entries.
			PropertyValue pv = info["field" + count];
			while (pv != null)
			{
				ScheduleField f = new ScheduleField();
				InnerList.Add(f);
				f.collection = this;
				f.index = count;
				count++;
				pv = info["field" + count];
			}

			// Second scan
			count = 0;
			pv = info["field" + count];
			while (pv != null)
			{
				// Second pass fills each field in place; it runs after all fields are attached
				// because a field's getters consult the owning schedule through its collection.
				pv.DeserializeObject(this[count]);
				// Each loaded field is reported to the schedule as added; Clear above already
				// reported a Clear before any field existed.
				collection.OnCollectionChanged(this[count], FieldEditType.Add);
				count++;
				pv = info["field" + count];
			}
		}

		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
			int count = 0;
			foreach (ScheduleField field in this)
			{
				info.AddValue("field" + count, field);
				count++;
			}
		}

		#endregion

		#region Local Variables

		internal Schedule collection = null;
		private bool resetIndex = true;

		#endregion

		#region Constructor

		internal ScheduleFieldCollection(Schedule schedule)
		{
			collection = schedule;
		}

		#endregion

		#region Properties

		/// <summary>
		/// Gets the Schedule the collection belongs to.
		/// </summary>
		/// <value>The Schedule instance.</value>
		public Schedule Schedule
		{
			get { return this.collection; }
		}

		#endregion

		#region Public Methods

		/// <summary>
		/// Adds a ScheduleField to the collection.
		/// </summary>
		/// <param name="field">The ScheduleField to add.</param>
		public void Add(ScheduleField field)
		{
			// A field can belong to only one collection; its back-reference is the ownership
			// marker, so adding it twice or to a second collection throws.
			if (field.collection != null)
			{
				string msg = "";
				if (field.collection == this)
					msg = "The ScheduleField object is already added to this collection.";
				else
					msg = "The ScheduleField object belongs to another ScheduleFieldCollection.\nUse the schedule.Fields instance directly whenever possible to avoid this confusion.";
				throw new InvalidOperationException(msg);
			}

			// The index is set to the current count before List.Add, which makes it the position
			// the field takes at the end of the list.
			field.index = List.Count;
			field.collection = this;
			List.Add(field);
		}

		/// <summary>
		/// Adds an array of ScheduleField objects to the collection.
		/// </summary>
		/// <param name="fields">An array of ScheduleField objects to add.</param>
		public void AddRange(ScheduleField[] fields)
		{
			// Fields are attached one at a time, so a rejected field stops the loop with the
			// earlier ones already added.
			for (int i = 0; i < fields.Length; i++)
			{
				ScheduleField field = fields[i];
				if (field.collection != null)
				{
					string msg = "";
					if (field.collection == this)
						msg = "The ScheduleField object is already added to this collection.";
					else
						msg = "The ScheduleField object belongs to another ScheduleFieldCollection.\nUse the schedule.Fields instance directly whenever possible to avoid this confusion.";
					throw new InvalidOperationException(msg);
				}

				field.index = this.List.Count;
				field.collection = this;
				List.Add(field);
			}
		}

		/// <summary>
		/// Removes a ScheduleField from collection.
		/// </summary>
		/// <param name="field">The ScheduleField to remove.</param>
		public void Remove(ScheduleField field)
		{
			if (List.Contains(field))
			{
				// Detaches before List.Remove; OnRemoveComplete then clears the same state again,
				// reports the removal, and renumbers the remaining fields.
				field.collection = null;
				field.index = -1;
				List.Remove(field);
			}
		}

		/// <summary>
		/// Returns whether the ScheduleField exists in the collection.
		/// </summary>
		/// <param name="field">The ScheduleField object to look for.</param>
		/// <returns>True if the ScheduleField exists in the collection, otherwise false.</returns>
		public bool Contains(ScheduleField field)
		{
			return this.List.Contains(field);
		}
		
		/// <summary>
		/// Returns the index of the ScheduleField in the collection.
		/// </summary>
		/// <param name="field">The ScheduleField object to look for.</param>
		/// <returns>The index of the ScheduleField in the collection.</returns>
		public int IndexOf(ScheduleField field)
		{
			return this.List.IndexOf(field);
		}

		/// <summary>
		/// Returns if a field with the key exists in the collection.
		/// </summary>
		/// <param name="fieldKey">The key to look for.</param>
		/// <returns>Returns true if a field with the key exists in the collection, otherwise false.</returns>
		public bool Contains(string fieldKey)
		{
			foreach (ScheduleField field in this)
			{
				// Key matching here ignores case, while the string indexer compares exactly, so
				// Contains can be true for a key the indexer does not find.
				if (String.Compare(field.Key, fieldKey, true) == 0)
				{
					return true;
				}
			}
			return false;
		}

		#endregion

		#region CollectionBase Overrides

		/// <summary>
		/// Performs additional custom processes before removing an element from the collection.
		/// </summary>
		/// <param name="index">The zero-based index at which value can be found.</param>
		/// <param name="value">The value of the element to remove from index.</param>
		protected override void OnRemoveComplete(int index, object value)
		{
			if (resetIndex)
			{
				((ScheduleField) value).collection = null;
				((ScheduleField) value).index = -1;
				this.OnCollectionChanged((ScheduleField) value, FieldEditType.Remove);
			}
			// Later fields shift down one place after a removal, so every index is rewritten to
			// match its list position.
			this.UpdateColumnIndecies();
		}

		private void UpdateColumnIndecies()
		{
			for (int i = 0; i < this.Count; i++)
			{
				((ScheduleField) this.InnerList[i]).index = i;
			}
		}

		/// <summary>
		/// Performs additional custom processes when clearing the contents of the CollectionBase instance.
		/// </summary>
		protected override void OnClearComplete()
		{
			if (resetIndex)
			{
				this.OnCollectionChanged(null, FieldEditType.Clear);
			}
		}

		/// <summary>
		/// Performs additional custom processes when clearing the contents of the CollectionBase instance.
		/// </summary>
		protected override void OnClear()
		{
			// Runs before the list is emptied, while the fields can still be enumerated, so each
			// one is detached and free to be added elsewhere.
			foreach (ScheduleField field in this.List)
			{
				field.collection = null;
				field.index = -1;
			}
		}

		/// <summary>
		/// Performs additional custom processes after inserting a new element into the CollectionBase instance.
		/// </summary>
		/// <param name="index">The zero-based index at which value can be found.</param>
		/// <param name="value">The new value of the element at index.</param>
		protected override void OnInsertComplete(int index, object value)
		{
			// Only exact ScheduleField instances are accepted; a derived type is rejected too.
			if (value.GetType() != typeof(ScheduleField))
				throw new System.InvalidCastException();
			
			if (resetIndex)
			{
				this.OnCollectionChanged((ScheduleField) value, FieldEditType.Add);
			}
		}

		#endregion

		#region Indexers

		/// <summary>
		/// Gets the ScheduleField at the specified index.
		/// </summary>
		public ScheduleField this[int index]
		{
			get
			{
				return ((ScheduleField) this.List[index]);
			}
		}

		/// <summary>
		/// Gets the ScheduleField with the specified key.
		/// </summary>
		/// <param name="key">The key of the ScheduleField to get.</param>
		/// <returns>Returns the ScheduleField with the specified key.</returns>
		public ScheduleField this[string key]
		{
			get
			{
				foreach (ScheduleField item in this.List)
				{
					if (item.Key == key)
					{
						return item;
					}
				}

				// A missing key throws rather than returning null; check with Contains first,
				// keeping in mind its case-insensitive match.
				throw new System.ArgumentOutOfRangeException("key='" + key + "' is not found in this collection.");
			}
		}

		#endregion

		internal void OnCollectionChanged(ScheduleField field, FieldEditType editType)
		{
			// Change notices go nowhere when the collection has no schedule.
			if (collection != null)
				collection.OnCollectionChanged(field,editType);
		}
	}
}
