using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Design;
using System.Reflection;
using System.Windows.Forms;
using Janus.Windows.Common;
using Janus.Windows.TimeLine.Design;
using Janus.Windows.TimeLine.Internal;
using Janus.Windows.Common.Layouts;
namespace Janus.Windows.TimeLine
{
	/// <summary>
	/// Represents a column in a TimeLine control.
	/// </summary>
	public class TimeLineField : IJanusField, IJanusXmlLayoutsSupport
	{
		#region IJanusXmlLayoutsSupport Members

		string IJanusXmlLayoutsSupport.Identifier
		{
			get { return Key; }
		}

		bool IJanusXmlLayoutsSupport.IsCollection
		{
			get { return false; }
		}

		void IJanusXmlLayoutsSupport.Deserialize(Janus.Windows.Common.Layouts.JanusLayoutReader info)
		{
			compareTarget = (FieldCompareTarget)JanusLayoutReader.GetPropertyValue(info, "CompareTarget", typeof(FieldCompareTarget), FieldCompareTarget.Value);
			dataMemberMapping = (DataMemberMapping)JanusLayoutReader.GetPropertyValue(info, "DataMemberMapping", typeof(DataMemberMapping), DataMemberMapping.Custom);
			dataMember = (string)JanusLayoutReader.GetPropertyValue(info, "DataMember", typeof(string), string.Empty);
			groupEmptyString = (string)JanusLayoutReader.GetPropertyValue(info, "GroupEmptyString", typeof(string), "(none)");
			imageIndex = (int)JanusLayoutReader.GetPropertyValue(info, "ImageIndex", typeof(int), -1);
			typeCode = (System.TypeCode)JanusLayoutReader.GetPropertyValue(info, "TypeCode", typeof(TypeCode), TypeCode.String);
			key = (string)JanusLayoutReader.GetPropertyValue(info, "Key", typeof(string), string.Empty);
			// This goes through the property rather than the field, so a field already in a
			// TimeLine re-registers itself as the item image field (or clears it) during load.
			ItemsImage = (bool)JanusLayoutReader.GetPropertyValue(info, "ItemsImage", typeof(bool), false);
			defaultGroupFormatMode = (FormatMode)JanusLayoutReader.GetPropertyValue(info, "DefaultGroupFormatMode", typeof(FormatMode), FormatMode.UseDefault);
			defaultGroupFormatString = (string)JanusLayoutReader.GetPropertyValue(info, "DefaultGroupFormatString", typeof(string), null);
			defaultGroupInterval = (GroupInterval)JanusLayoutReader.GetPropertyValue(info, "DefaultGroupInterval", typeof(GroupInterval), GroupInterval.Value);
			defaultGroupPrefix = (string)JanusLayoutReader.GetPropertyValue(info, "DefaultGroupPrefix", typeof(string), "");
			readOnly = (bool)JanusLayoutReader.GetPropertyValue(info, "ReadOnly", typeof(bool), false);
			string typeFullName = (string)JanusLayoutReader.GetPropertyValue(info, "Type", typeof(string), null);
			// The TypeCode property is read here, not the field. When the field belongs to a
			// TimeLine whose list manager is not locked, the getter first replaces the restored
			// code with the bound property's type. The saved Type name is used only when the
			// resulting code is Object.
			if (typeFullName != null && TypeCode == TypeCode.Object)
			{
				try
				{
					// If the name cannot be resolved, type stays null. The Type getter then
					// reports typeof(object), so a stale type name in a layout degrades to object
					// instead of failing the load.
					type = Type.GetType(typeFullName);
				}
				catch
				{
					type = null;
				}
			}
			else
				type = null;

			// The value list is read only when HasValueList is true. The ValueList getter creates
			// the collection on demand once serializeHasValueList is set, so this assignment must
			// come before the ValueList is read below.
			serializeHasValueList = (bool)Janus.Windows.Common.Layouts.JanusLayoutReader.GetPropertyValue(info, "HasValueList", typeof(bool), false);
			if (serializeHasValueList)
			{
				info.DeserializeObject("ValueList", ValueList);
			}
		}

		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
			// Each setting is written only when it differs from the default that Deserialize
			// assumes for a missing entry. A default changed on one side must be changed on the
			// other, or values will be silently lost on reload.
			if (compareTarget != FieldCompareTarget.Value)
			{
				info.AddValue("CompareTarget", compareTarget);
			}
			if (dataMember != string.Empty)
			{
				info.AddValue("DataMember", dataMember);
			}
			if (groupEmptyString != "(none)")
			{
				info.AddValue("GroupEmptyString", groupEmptyString);
			}
			if (imageIndex != -1)
			{
				info.AddValue("ImageIndex", imageIndex);
			}
			if (key != string.Empty)
			{
				info.AddValue("Key", key);
			}
			if (itemsImage)
			{
				info.AddValue("ItemsImage", itemsImage);
			}
			if (TypeCode != TypeCode.String)
			{
				info.AddValue("TypeCode", typeCode);
			}
			// This is the counterpart of the Object-only restore in Deserialize. For example,
			// TypeCode Object with a resolved type writes its FullName, while TypeCode Int32
			// writes no Type entry.
			if (TypeCode == TypeCode.Object && Type != typeof(object))
			{
				info.AddValue("Type", Type.FullName);
			}
			if (serializeHasValueList)
			{
				info.AddValue("HasValueList", serializeHasValueList);
			}
			// The list contents are saved whenever they are non-empty, but on load they are read
			// back only if HasValueList was also saved as true.
			if (valueList != null && valueList.Count > 0)
			{
				info.AddValue("ValueList", valueList);
			}
			if (dataMemberMapping != DataMemberMapping.Custom)
			{
				info.AddValue("DataMemberMapping", dataMemberMapping);
			}
			if (defaultGroupFormatMode != FormatMode.UseDefault)
			{
				info.AddValue("DefaultGroupFormatMode", defaultGroupFormatMode);
			}

			if (ShouldSerializeDefaultGroupFormatString())
				info.AddValue("DefaultGroupFormatString", defaultGroupFormatString);

			if (defaultGroupInterval != GroupInterval.Value)
			{
				info.AddValue("DefaultGroupInterval", defaultGroupInterval);
			}
			if (defaultGroupPrefix != "")
			{
				info.AddValue("DefaultGroupPrefix", defaultGroupPrefix);
			}
			if (readOnly)
			{
				info.AddValue("ReadOnly", readOnly);
			}
		}

		#endregion

		private GroupInterval defaultGroupInterval = GroupInterval.Value;
		private bool compareIgnoreCase = true;
		private FormatMode defaultGroupFormatMode = FormatMode.UseDefault;
		private string defaultGroupFormatString = null;
		private string defaultGroupPrefix = null;
		private string dataMember = "";
		private FieldCompareTarget compareTarget = FieldCompareTarget.Value;
		private string groupEmptyString = "(none)";
		private bool readOnly = false;
		private DataMemberMapping dataMemberMapping = DataMemberMapping.Custom;
		internal TimeLineFieldCollection collection = null;
		private System.TypeCode typeCode = TypeCode.String;
		private Type type = null;
		internal int index = -1;
		private bool serializeHasValueList = false;
		private TimeLineValueListItemCollection valueList = null;
		private int imageIndex = -1;
		private bool itemsImage = false;
		private string key = "";

		/// <summary>
		/// Creates a new instance of the TimeLineField class.
		/// </summary>
		/// <param name="dataMember">String containing the name of a property in the data source from which the field must get its values.</param>
		public TimeLineField(string dataMember)
		{
			this.dataMember = dataMember;
			// The key defaults to the data member name, so fields created this way can be looked
			// up in the collection by that name.
			this.key = dataMember;
		}

		/// <summary>
		/// Creates a new instance of the TimeLineField class.
		/// </summary>
		public TimeLineField()
		{
		}

		internal PropertyDescriptor GetPropertyDescriptor()
		{
			try
			{
				// The lookup ignores case, and any failure while reaching the list manager yields
				// null, the same as a missing property.
				if (TimeLine != null)
					return TimeLine.GetListManager().GetItemProperties().Find(DataMember, true);
			}
			catch { return null; }

			return null;
		}

		/// <summary>
		/// Represents the default group intervalf or a column.
		/// </summary>
		[DefaultValue(GroupInterval.Value)]
		[Description("Determines how groups should be calculated")]
		public GroupInterval DefaultGroupInterval
		{
			get { return defaultGroupInterval; }
			set
			{
				if (!Enum.IsDefined(typeof(GroupInterval), value))
					throw new InvalidEnumArgumentException();

				// Default is stored as Value, so reading the property back after setting Default
				// returns Value.
				if (value == GroupInterval.Default)
					value = GroupInterval.Value;

				if (value != defaultGroupInterval)
				{
					defaultGroupInterval = value;
				}
			}
		}

		/// <summary>
		/// Gets or sets whether the casing should be ignored when comparing text.
		/// </summary>
		[Description("Indicates whether the casing should be ignored when comparing text.")]
		[DefaultValue(true)]
		public bool CompareIgnoreCase
		{
			get { return compareIgnoreCase; }
			set
			{
				if (compareIgnoreCase != value)
				{
					compareIgnoreCase = value;

					if (TimeLine != null)
					{
						// Case sensitivity changes filter results only for fields used in the
						// filter. Grouping is always recomputed because group keys may merge or
						// split.
						if (TimeLine.FilterConditionApplied != null && TimeLine.FilterConditionApplied.UsesField(this))
							TimeLine.ProcessFilter();

						TimeLine.RebuildRows();
						TimeLine.Refresh();
					}
				}
			}
		}

		/// <summary>
		/// Represents the default FormatMode for a column.
		/// </summary>
		[Description("Determines how values will be formatted in total rows.")]
		public FormatMode DefaultGroupFormatMode
		{
			get { return defaultGroupFormatMode; }
			set
			{
				if (!Enum.IsDefined(typeof(FormatMode), value))
					throw new InvalidEnumArgumentException();

				if (value != defaultGroupFormatMode)
				{
					defaultGroupFormatMode = value;
					// A format mode change only recalculates visible items; grouping is not
					// redone.
					if (TimeLine != null)
						TimeLine.InvalidateItems();
				}
			}
		}

		/// <summary>
		/// Returns whether the DefaultGroupFormatMode should be serialized.
		/// </summary>
		/// <returns></returns>
		public bool ShouldSerializeDefaultGroupFormatMode()
		{
			return defaultGroupFormatMode != FormatMode.UseDefault;
		}

		/// <summary>
		/// Resets the DefaultGroupFormatMode to its default value.
		/// </summary>
		public void ResetDefaultGroupFormatMode()
		{
			defaultGroupFormatMode = FormatMode.UseDefault;
		}

		/// <summary>
		/// Gets or sets the default format of the values.
		/// </summary>
		/// <remarks>Use this property to set the format string that specifies how values will be formatted in group rows.</remarks>
		[Description("The format to use when rendering group row values.")]
		public string DefaultGroupFormatString
		{
			get { return defaultGroupFormatString; }
			set
			{
				if (value != defaultGroupFormatString)
				{
					defaultGroupFormatString = value;
					RefreshValues();
				}
			}
		}

		/// <summary>
		/// Returns whether the DefaultGroupFormatString should be serialized.
		/// </summary>
		/// <returns></returns>
		public bool ShouldSerializeDefaultGroupFormatString()
		{
			// Null is the "not set" state. An empty string is a real format and is persisted.
			return defaultGroupFormatString != null;
		}

		/// <summary>
		/// Resets the DefaultGroupFormatString to its default value.
		/// </summary>
		public void ResetDefaultGroupFormatString()
		{
			defaultGroupFormatString = null;
		}

		/// <summary>
		/// Gets or sets the default prefix of the values.
		/// </summary>
		/// <remarks>Use this property to set the string that indicates how to prefix values in the groups.</remarks>
		[DefaultValue(null)]
		[Description("Represents the string displayed in a group header row before the group row value.")]
		public string DefaultGroupPrefix
		{
			get
			{
				// A null prefix is exposed as an empty string, so readers never see null.
				if (defaultGroupPrefix == null)
					return "";

				return defaultGroupPrefix;
			}
			set
			{
				if (value != defaultGroupPrefix)
				{
					defaultGroupPrefix = value;
					RefreshValues();
				}
			}
		}

		/// <summary>
		/// Gets or sets the field name that identifies the column in a data source.
		/// </summary>
		[DefaultValue("")]
		[Description("Indicates the name of a property in the data source from which the field gets its data.")]
		public string DataMember
		{
			get
			{
				// For a mapped field the name comes live from the TimeLine's start, end or
				// description member, so the stored dataMember is ignored. With no TimeLine
				// attached, the stored name is returned.
				if (dataMemberMapping != DataMemberMapping.Custom && TimeLine != null)
				{
					switch (dataMemberMapping)
					{
						case DataMemberMapping.EndTimeMember:
							return TimeLine.EndTimeMember;
						case DataMemberMapping.StartTimeMember:
							return TimeLine.StartTimeMember;
						case DataMemberMapping.DescriptionMember:
							return TimeLine.TextMember;
					}
				}
				return dataMember;

			}
			set
			{
				// Assigning a name to a mapped field always converts it to a Custom field, even if
				// the name equals the mapped member.
				if (dataMemberMapping != DataMemberMapping.Custom)
				{
					dataMemberMapping = DataMemberMapping.Custom;
					dataMember = value;

					if (TimeLine != null)
					{
						if (TimeLine.FilterConditionApplied != null && TimeLine.FilterConditionApplied.UsesField(this))
							TimeLine.ProcessFilter();
					    OnPropertyValueChanged();
					}
					else
						return;
				}
				else
					if (dataMember != value)
				{
					// On this path the filter is re-applied and the change is raised before
					// dataMember is assigned.
					if (TimeLine != null)
					{
						if (TimeLine.FilterConditionApplied != null && TimeLine.FilterConditionApplied.UsesField(this))
							TimeLine.ProcessFilter();
                        OnPropertyValueChanged();
					}
					dataMember = value;

				}

			}
		}

        private void OnPropertyValueChanged()
        {
            if (collection != null)
                collection.OXChangeCollection(this, EditType.Change);
        }

	    /// <summary>
		/// Refresh the column in the associated TimeLine.
		/// </summary>
		private void RefreshData()
		{
			if (collection != null)
				collection.TimeLine.Invalidate();
		}

		/// <summary>
		/// A redraw is requested only when some group of the TimeLine is based on this field.
		/// Group-format changes do not affect other columns.
		/// </summary>
		internal void RefreshValues()
		{
			if (collection != null)
			{
				// Refresh only if one of the groups is based on this field.
				foreach (TimeLineGroup group in TimeLine.Groups)
				{
					if (group.Field == this)
					{
						RefreshData();
						break;
					}
				}
			}
		}

		/// <summary>
		/// Specifies whether search and filter operations should be done against the value or the display text of an item.
		/// </summary>
		[DefaultValue(FieldCompareTarget.Value)]
		[Description("Indicates whether sort, find and filter operations sholud be done against the value or the display text of an item")]
		public FieldCompareTarget CompareTarget
		{
			get { return compareTarget; }
			set
			{
				if (!Enum.IsDefined(typeof(FieldCompareTarget), value))
					throw new InvalidEnumArgumentException();

				// The value is stored without a change check. Regrouping happens once for each
				// group that uses this field, and not at all when none does.
				compareTarget = value;

				if (TimeLine != null)
				{
					foreach (TimeLineGroup group in TimeLine.Groups)
					{
						if (group.Field.Equals(this))
						{
							TimeLine.RebuildRows();
						}
					}
				}
			}
		}

		/// <summary>
		/// Defines the text to display in a group header when the value of a group is empty string (or null).
		/// </summary>
		[DefaultValue("(none)")]
		[Description("Represents the text displayed in a group row when the value grouped is an empty string or null.")]
		public string GroupEmptyString
		{
			get { return groupEmptyString; }
			set
			{
				if (value != groupEmptyString)
				{
					groupEmptyString = value;
				}
			}
		}

		/// <summary>
		/// Gets or sets whether this TimeLineField is read-only.
		/// </summary>
		[DefaultValue(false)]
		public bool ReadOnly
		{
			get { return readOnly; }
			set { readOnly = value; }
		}

		/// <summary>
		/// Specifies to which property of TimeLineItem the field is bound to.
		/// </summary>
		[DefaultValue(DataMemberMapping.Custom)]
		[Description("Specifies to which property of a TimeLineItem the field is bound to.")]
		public DataMemberMapping DataMemberMapping
		{
			get { return dataMemberMapping; }
			set
			{
				if (dataMemberMapping != value)
				{
					dataMemberMapping = value;

					if (TimeLine != null)
					{
						// When the field takes part in the applied filter, only the filter is
						// re-applied. The method returns before the collection change
						// notification.
						if (TimeLine.FilterConditionApplied != null && TimeLine.FilterConditionApplied.UsesField(this))
						{
							TimeLine.ProcessFilter();
							return;
						}
					    OnPropertyValueChanged();
					}
				}
			}
		}

		/// <summary>
		/// Gets or sets the column's TypeCode.
		/// </summary>
		[DefaultValue(TypeCode.String), Description("Represents the TypeCode of the values in the field.")]
		public System.TypeCode TypeCode
		{
			get
			{
				// While bound with an unlocked manager, the code is re-derived from the data
				// source on every read and overwrites whatever was set before.
				if (collection != null)
					if (!collection.TimeLine.IsManagerLocked)
						typeCode = collection.TimeLine.GetItemFieldType(this);

				return typeCode;
			}
			set
			{
				// TypeCode can be set only while detached or while the TimeLine's manager is
				// locked. Otherwise the bound data decides it.
				if (collection != null)
					if (!collection.TimeLine.IsManagerLocked)
						throw new InvalidOperationException("Cannot set the TypeCode when the associated TimeLine is bound.");

				typeCode = value;
			}
		}

		/// <summary>
		/// Gets the type of the values.
		/// </summary>
		[Browsable(false)]
		public Type Type
		{
			get
			{
				if (TypeCode == TypeCode.Object)
				{
					if (type == null)
						return typeof(object);
					else
						return type;
				}
				else
				{
					//Return the type based on the type code
					switch (typeCode)
					{
						case TypeCode.Boolean: return typeof(bool);
						case TypeCode.Byte: return typeof(byte);
						case TypeCode.Char: return typeof(char);
						case TypeCode.DateTime: return typeof(DateTime);
						case TypeCode.DBNull: return typeof(DBNull);
						case TypeCode.Decimal: return typeof(decimal);
						case TypeCode.Double: return typeof(double);
						case TypeCode.Empty: return null;
						case TypeCode.Int16: return typeof(System.Int16);
						case TypeCode.Int32: return typeof(System.Int32);
						case TypeCode.Int64: return typeof(System.Int64);
						case TypeCode.SByte: return typeof(System.SByte);
						case TypeCode.Single: return typeof(System.Single);
						case TypeCode.String: return typeof(string);
						case TypeCode.UInt16: return typeof(System.UInt16);
						case TypeCode.UInt32: return typeof(System.UInt32);
						case TypeCode.UInt64: return typeof(System.UInt64);
						default: return typeof(string);
					}
				}
			}
			set
			{
				// The type can be set only after TypeCode is Object. Set TypeCode first when
				// configuring a field in code.
				if (typeCode != TypeCode.Object)
				{
					throw new InvalidOperationException("Cannot set the type of a TimeLineField if the TypeCode is not Object.");
				}

				if (type == null || type != value)
					type = value;
			}
		}

		/// <summary>
		/// Resets the column Type to its default value.
		/// </summary>
		public void ResetType()
		{
			if (typeCode == TypeCode.Object)
				type = null;
		}

		/// <summary>
		/// Returns whether the column Type should be serialized.
		/// </summary>
		/// <returns></returns>
		public bool ShouldSerializeType()
		{
			// A null type means "use object", so only an explicit type is worth persisting.
			return (typeCode == TypeCode.Object && type != null);
		}

		/// <summary>
		/// Gets the TimeLine that the column belongs to.
		/// </summary>
		[Browsable(false)]
		public TimeLine TimeLine
		{
			get
			{
				if (collection != null)
					return collection.TimeLine;
				else
					return null;
			}
		}

		/// <summary>
		/// Gets the index of the column in a TimeLineFieldCollection.
		/// </summary>
		[Browsable(false)]
		public int Index
		{
			get { return index; }
		}

		/// <summary>
		/// Gets or sets whether the column has a value list associated.
		/// </summary>
		[DefaultValue(false)]
		[Description("Indicates whether the field should have a ValueList.")]
		public bool HasValueList
		{
			get { return serializeHasValueList; }
			set
			{
				serializeHasValueList = value;
			}
		}

		/// <summary>
		/// Gets the TimeLineValueListItem associated with the column or null (Nothing in VB.NET) if no value list is associated.
		/// </summary>
		[DefaultValue(null), Browsable(false), Description("The TimeLineValueListItemCollection associated with the field.")]
		public TimeLineValueListItemCollection ValueList
		{
			get
			{
				// The collection exists only after HasValueList has been turned on. While it is
				// off and nothing has been created, this returns null.
				if (serializeHasValueList && valueList == null)
					valueList = new TimeLineValueListItemCollection(this);
				return valueList;
			}
		}

		/// <summary>
		/// Gets or sets the index of the value within the ImageList.
		/// </summary>
		[DefaultValue(-1)]
		public int ImageIndex
		{
			get { return imageIndex; }
			set
			{
				if (imageIndex != value)
				{
					imageIndex = value;
					RefreshData();
				}
			}
		}

		/// <summary>
		/// Returns the pixel width reserved for this field's image in an item, or 0 when there is
		/// none. Any exception also yields 0, so callers never need their own guard.
		/// </summary>
		internal int GetImageWidth(TimeLineItem item)
		{
			try
			{
				if (itemsImage)
				{
					// A matching value-list entry takes precedence over the field's own
					// ImageIndex. An entry with an out-of-range index gives 0 rather than falling
					// through to ImageIndex.
					if (serializeHasValueList)
					{
						object value = TimeLine.GetItemFieldValue(item, this);
						TimeLineValueListItem valueListItem = ValueList[value];
						if (valueListItem != null)
						{
							if (valueListItem.Image != null)
								return valueListItem.Image.Width;
							else if (valueListItem.ImageIndex != -1)
							{
								ImageList imageList = TimeLine.ImageListToUse;
								// Every image in an ImageList has the same size, so the list's
								// ImageSize gives the width without fetching the image.
								if (imageList != null && valueListItem.ImageIndex < imageList.Images.Count)
									return imageList.ImageSize.Width;
								else
									return 0;
							}
						}
					}
					if (imageIndex != -1)
					{
						ImageList imageList = TimeLine.ImageListToUse;
						if (imageList != null && imageIndex < imageList.Images.Count)
							return imageList.ImageSize.Width;
					}
				}
				return 0;
			}
			catch
			{
				return 0;
			}

		}

		/// <summary>
		/// This mirrors GetImageWidth: value-list image first, then the entry's index, then the
		/// field's ImageIndex. Indexing errors are caught and yield null.
		/// </summary>
		internal Image GetImage(TimeLineItem item)
		{
			try
			{
				if (itemsImage)
				{
					if (serializeHasValueList)
					{
						object value = TimeLine.GetItemFieldValue(item, this);
						TimeLineValueListItem valueListItem = ValueList[value];
						if (valueListItem != null)
						{
							if (valueListItem.Image != null)
								return valueListItem.Image;
							else if (valueListItem.ImageIndex != -1)
								return TimeLine.ImageListToUse.Images[valueListItem.ImageIndex];
						}
					}
					if (imageIndex != -1)
						return TimeLine.ImageListToUse.Images[imageIndex];
				}
				return null;
			}
			catch
			{
				return null;
			}

		}

		/// <summary>
		/// Gets or sets whether the field will be used as the image which will be used for items with no image defined.
		/// </summary>
		[DefaultValue(false), Description("Indicates whether the image from this field will be used as the image of the item when the item has no image defined.")]
		public bool ItemsImage
		{
			get { return itemsImage; }
			set
			{
				if (itemsImage != value)
				{
					itemsImage = value;

					if (TimeLine != null)
					{
						// The TimeLine holds a single item image field, so turning this off clears
						// it entirely rather than restoring any previous field.
						if (value)
							TimeLine.SetItemsImageField(this);
						else
							TimeLine.SetItemsImageField(null);

					}
				}
			}
		}

		/// <summary>
		/// Gets or sets the key that identifies the column.
		/// </summary>
		/// <remarks>Use this property to assign a key string that identifies the column in the TimeLineFieldCollection.</remarks>
		[DefaultValue("")]
		[Description("Represents the key used to identify this object in a colletion.")]
		public string Key
		{
			get { return key; }
			set { key = value; }
		}

		#region IJanusField Members

		/// <summary>
		/// Only these shared features are honoured. Features reported false here have accessors
		/// below that either return fixed values or throw NotSupportedException.
		/// </summary>
		bool IJanusField.Supports(FieldSupportedFeature feature)
		{
			switch (feature)
			{
				case FieldSupportedFeature.CompareTarget:
				case FieldSupportedFeature.CompareIgnoreCase:
				case FieldSupportedFeature.DefaultGroupPrefix:
				case FieldSupportedFeature.DefaultGroupFormatString:
					return true;
				default:
					return false;
			}
		}

		JanusAggregateFunction IJanusField.AggregateFunction
		{
			get { return JanusAggregateFunction.None; }
			set { throw new NotSupportedException(); }
		}

		JanusCompareTarget IJanusField.CompareTarget
		{
			get { return Janus.Windows.TimeLine.Internal.EnumConverter.Convert(compareTarget); }
			set { CompareTarget = Janus.Windows.TimeLine.Internal.EnumConverter.Convert(value); }
		}

		System.Drawing.Image IJanusField.Image
		{
			get { return null; }
			set { throw new NotSupportedException(); }
		}

		JanusFormatMode IJanusField.FormatMode
		{
			get { return JanusFormatMode.Default; }
			set { throw new NotSupportedException(); }
		}

		JanusFormatMode IJanusField.DefaultGroupFormatMode
		{
			get { return Janus.Windows.TimeLine.Internal.EnumConverter.Convert(defaultGroupFormatMode); }
			set { DefaultGroupFormatMode = Janus.Windows.TimeLine.Internal.EnumConverter.Convert(value); }
		}

		JanusGroupInterval IJanusField.DefaultGroupInterval
		{
			get { return Janus.Windows.TimeLine.Internal.EnumConverter.Convert(DefaultGroupInterval); }
			set { DefaultGroupInterval = Janus.Windows.TimeLine.Internal.EnumConverter.Convert(value); }
		}

		string IJanusField.DisplayName
		{
			get { return this.key; }
			// Assignments are ignored, and the display name always equals Key.
			set { }
		}

		string IJanusField.FormatString
		{
			get { return ""; }
			set { throw new NotSupportedException(); }
		}

		IJanusFieldOwner IJanusField.Owner
		{
			get { return TimeLine; }
		}

		/// <summary>
		/// Only clock-based intervals within an hour, the year, and the raw value are offered for
		/// this field.
		/// </summary>
		bool IJanusField.SupportGroupInterval(JanusGroupInterval groupInterval)
		{
			switch (groupInterval)
			{
				case JanusGroupInterval.HalfHour:
				case JanusGroupInterval.Hour:
				case JanusGroupInterval.Minute:
				case JanusGroupInterval.Minutes1:
				case JanusGroupInterval.Minutes10:
				case JanusGroupInterval.Minutes15:
				case JanusGroupInterval.Minutes2:
				case JanusGroupInterval.Minutes30:
				case JanusGroupInterval.Minutes5:
				case JanusGroupInterval.Year:
				case JanusGroupInterval.Value:
					return true;
				default:
					return false;
			}
		}

		#endregion
	}
}
