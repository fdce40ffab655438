/*
 * Holds one saved arrangement of a Schedule control as an XML string, and arranges such layouts
 * into trees. A root layout stores its full settings, while a child layout stores only how it
 * differs from its parent's merged layout. ScheduleLayoutCollection links each layout to its
 * container, and from there to the parent layout and the owning control; the control's current
 * layout is found by searching these trees. Layouts are read and written through the layout reader
 * and writer. Each layout writes its own values, its child collection writes the children under
 * numbered keys, and the two type converters let the designer recreate layouts and hour ranges in
 * generated code.
 */
using System;
using System.IO;
using Janus.Windows.Schedule;
using System.Collections;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Globalization;
using System.Reflection;
using System.Xml;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.Schedule
{
	[TypeConverter(typeof(ScheduleLayoutConverter))]
    public class ScheduleLayout : ICloneable, IJanusLayout, Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport
	{
        #region Static
        /// <summary>
        /// Builds a new layout and fills it from a stream; an ArgumentException is thrown when the
        /// stream has no entry named "ScheduleLayout".
        /// </summary>
        public static ScheduleLayout FromStream(Stream stream)
        {
            ScheduleLayout layout = new ScheduleLayout();
            layout.LoadFromStream(stream);

            return layout;
        }
        public static ScheduleLayout FromXMLString(string xmlString)
        {
            ScheduleLayout layout = new ScheduleLayout();
            JanusLayoutReader reader = JanusLayoutReader.FromString(xmlString);
            // The serialized layout sits under the fixed name "ScheduleLayout", the same name the
            // Save methods and GetXmlString write.
            PropertyValue layoutProperty = reader["ScheduleLayout"];
            if (layoutProperty == null)
                throw new ArgumentException("xmlString doesn't contains a ScheduleLayout object");

            layoutProperty.DeserializeObject(layout);

            return layout;
        }
        public static ScheduleLayout FromXMLReader(XmlReader xmlReader)
        {
            ScheduleLayout layout = new ScheduleLayout();
            // The whole reader is loaded into a document first, so the layout entry is looked up
            // among the document's top-level nodes.
            XmlDocument xmlDoc = new XmlDocument();
            xmlDoc.Load(xmlReader);
            JanusLayoutReader reader = JanusLayoutReader.FromParentNode(xmlDoc);
            PropertyValue layoutProperty = reader["ScheduleLayout"];
            if (layoutProperty == null)
                throw new ArgumentException("xmlReader doesn't contains a ScheduleLayout object");

            layoutProperty.DeserializeObject(layout);

            return layout;
        }
        #endregion

		private string _key = "";
		private object _tag = null;
		private PersistenceMode _persistenceMode = PersistenceMode.All;
		private string _layoutString = "";
		/// <summary>
		/// Internal so the child collection's Deserialize can read the stored flag directly without
		/// going through the IsCurrentLayout getter, which asks the control instead.
		/// </summary>
		internal bool _isCurrentLayout = false;
        private bool _isDirty = false;

        /// <summary>
        /// The control this layout is applied to, set through Owner; Update, IsDirty and
        /// SetDataBinding act only while it is non-null.
        /// </summary>
        private Schedule _schedule;
		/// <summary>
		/// The collection holding this layout; through it come ParentLayout and the owning control,
		/// and a layout can be in at most one collection.
		/// </summary>
		private ScheduleLayoutCollection _parentCollection;
		private object _dataSource;
        private string _description = "";
        private string _dataMember = "";

		/// <summary>
		/// Layout references; Update on a root layout replaces this with the control's collection
		/// instead of copying its items.
		/// </summary>
		private JanusLayoutReferenceCollection layoutReferences;
		/// <summary>
		/// Child layouts, created with this layout as their parent so they store incremental
		/// differences from it.
		/// </summary>
		private ScheduleLayoutCollection layouts;
		#region Constructor
        public ScheduleLayout()
        {
            this.layouts = new ScheduleLayoutCollection(this);
            this.layoutReferences = new JanusLayoutReferenceCollection();
        }
		#endregion
        #region Properties owned
		#region Under ScheduleLayout control
		/// <summary>
		/// Attaching a control marks the layout as current and detaching marks it as not current;
		/// assigning the same control again changes nothing.
		/// </summary>
		internal Schedule Owner
		{
			get { return this._schedule; }
			set
			{
				if (this._schedule != value)
				{
					if (value == null)
						this._isCurrentLayout = false;
					this._schedule = value;
					if (this._schedule != null)
						this._isCurrentLayout = true;
				}
			}
		}

		#endregion
		#region Real properties
        [DefaultValue("")]
        public string Key
		{
			get {return _key;}
			set
			{
				if (this._key != value)
				{
					// The duplicate check ignores case, so renaming "Day" to "day" is allowed
					// because the compare returns 0, but renaming to a key held by another layout
					// in the same collection throws.
					if (this._parentCollection != null && string.Compare(this._key, value, true) != 0 && _parentCollection.Contains(value))
						throw new InvalidOperationException("A layout with a key already exists in the collection");
					this._key = value;
				}
			}
		}
        [DefaultValue(null)]
		[TypeConverter(typeof(StringConverter))]
        public object Tag
		{
			get {return _tag;}
			set {_tag = value;}
		}
		// Set on a layout kept as a secondary copy while another one is applied.
		internal bool isSecondary;

		/// <summary>True when the layout holds stored settings.</summary>
		internal bool HasData
		{
			// A null string and an empty string both count as holding no data.
			get { return this._layoutString != null && this._layoutString.Length > 0; }
		}

		/// <summary>What the layout does not keep.</summary>
		internal PersistenceMode GetExcludedPersistence()
		{
			// Clears the kept bits from the full set, so when the mode is All no excluded bits
			// remain.
			return PersistenceMode.All & ~this._persistenceMode;
		}

		internal PersistenceMode PersistenceMode
		{
			get {return _persistenceMode;}
			set {_persistenceMode = value;}
		}
		[DefaultValue("")]
        [Browsable(false)]
        [Localizable(true)]
        public string LayoutString
		{
			get {return _layoutString;}
			set {_layoutString = value;}
		}
        [DefaultValue(false)]
        public bool IsCurrentLayout
		{
			// When the layout sits in a collection with a control, the control's CurrentLayout
			// decides, compared by reference; otherwise the stored flag is returned.
			get
			{
				if (this.GetOwner() != null)
				{
					if (this.GetOwner().CurrentLayout == this)
						return true;
					else
						return false;
				}
				return this._isCurrentLayout;
			}
			set
			{
				// With a control present the change goes through the control, and setting false
				// clears its current layout even if another layout was current.
				if (this._parentCollection != null && this._parentCollection.GetOwnerControl() != null)
				{
					if (value == true)
						this._parentCollection.GetOwnerControl().CurrentLayout = this;
					else
						this._parentCollection.GetOwnerControl().CurrentLayout = null;
				}
				else
					this._isCurrentLayout = value;
			}
		}
        /// <summary>
        /// Resolves the parent chain recursively. For root A, child B and grandchild C, C's call
        /// merges A's full layout with B, then merges that result with C into a new layout. A root
        /// returns itself, not a copy, so callers must not change the result of a root call.
        /// </summary>
        internal ScheduleLayout GetFullLayout()
        {
            if (this.ParentLayout == null)
                return this;
            JanusLayoutMerger merger = new JanusLayoutMerger();
            ScheduleLayout parent = this.ParentLayout.GetFullLayout();
            ScheduleLayout result = new ScheduleLayout();
            merger.MergeLayouts(result, parent, this);
            // The merge result is a fresh layout, so the data binding of the layout being resolved
            // is copied onto it afterwards.
            result._dataMember = this.DataMember;
            result._dataSource = this._dataSource;
            return result;
        }
        /// <summary>
        /// Returns the control by walking up through containing collections; a layout outside any
        /// collection has no owner.
        /// </summary>
        internal Schedule GetOwner()
        {
            if (this._parentCollection != null)
                return _parentCollection.GetOwnerControl();
            return null;
        }
        /// <summary>
        /// The parent is the layout that owns the containing collection; layouts in the control's
        /// root collection have none.
        /// </summary>
        [Browsable(false)]
        public ScheduleLayout ParentLayout
        {
            get
            {
                if (this._parentCollection != null)
                    return _parentCollection.Parent;

                return null;
            }
        }
        internal ScheduleLayoutCollection ParentCollection
		{
			get {return _parentCollection;}
			set {_parentCollection = value;}
		}
        #endregion
		#endregion
		#region Methods
		/// <summary>
		/// Captures the attached control's present state into this layout; nothing happens while no
		/// control is attached.
		/// </summary>
		public void Update()
		{
			if (this._schedule != null)
			{
				if (this.ParentLayout == null)
				{
                    // A root layout takes the control's full layout string, references and data
                    // binding, and shares the control's reference collection rather than copying
                    // it.
                    ScheduleLayout layout = this._schedule.GetLayout();
					this._layoutString = layout._layoutString;
					this.layoutReferences = layout.layoutReferences;
					this._dataSource = layout._dataSource;
                    this._dataMember = layout._dataMember;
                    this._isDirty = false;
				}
				else
				{
					JanusLayoutMerger mergeOp = new JanusLayoutMerger();
                    ScheduleLayout schedLayout = this._schedule.GetLayout();
					this._dataSource = schedLayout._dataSource;
					this._dataMember = schedLayout._dataMember;

					// A child layout instead stores only the difference between its parent's
					// merged layout and the control's state, so it stays incremental.
					mergeOp.CreateIncrementalLayout(this, ParentLayout.GetFullLayout(), schedLayout);
                    this._isDirty = false;
				}
			}
		}
        public void Save(Stream stream)
        {
            PropertyValue scheduleProp = new PropertyValue("ScheduleLayout", this);
            scheduleProp.LayoutType = "Janus.Windows.Schedule.ScheduleLayout";

            // The same writer is used in all three save paths; only the second constructor
            // argument differs, true here and false for the XML writer and string forms.
            JanusLayoutWriter writer = new JanusLayoutWriter(scheduleProp, true);
            writer.FillStream(stream);
        }
        public void Save(XmlWriter xmlWriter)
        {
            PropertyValue scheduleProp = new PropertyValue("ScheduleLayout", this);
            scheduleProp.LayoutType = "Janus.Windows.Schedule.ScheduleLayout";

            JanusLayoutWriter writer = new JanusLayoutWriter(scheduleProp, false);
            // The writer's text is inserted raw, so it is not escaped by the target XmlWriter.
            xmlWriter.WriteRaw(writer.ToString());
        }
        public string GetXmlString()
        {
            PropertyValue scheduleProp = new PropertyValue("ScheduleLayout", this);
            scheduleProp.LayoutType = "Janus.Windows.Schedule.ScheduleLayout";

            JanusLayoutWriter writer = new JanusLayoutWriter(scheduleProp, false);
            return writer.ToString();
        }
        private void LoadFromStream(Stream stream)
        {
            JanusLayoutReader reader = JanusLayoutReader.FromStream(stream);
            PropertyValue layoutProperty = reader["ScheduleLayout"];
            if (layoutProperty == null)
                throw new ArgumentException("Couldn't find a ScheduleLayout object in the stream");

            // The entry is located once to check that it exists, then deserialized by name into
            // this instance.
            reader.DeserializeObject("ScheduleLayout", this);
        }
        /// <summary>
        /// Returns a copy of this layout without its child layouts.
        /// </summary>
        public object Clone()
        {
            // The copy gets no parent collection, no current-layout flag and the default
            // persistence mode, so it can be added to any collection.
            ScheduleLayout layout = new ScheduleLayout();

            layout._key = this._key;
            layout._layoutString = this._layoutString;

            // The reference items are added to a new collection, so both layouts share the same
            // reference objects but not the collection.
            foreach (JanusLayoutReference layoutReference in this.LayoutReferences)
                layout.LayoutReferences.Add(layoutReference);

            layout._dataMember = this._dataMember;

            layout._dataSource = this._dataSource;

            layout._tag = this._tag;

            layout._description = this._description;

            return layout;
        }
        public ScheduleLayout CloneLayout(bool includeChildren)
        {
            // Children are copied recursively; each cloned child is added to the clone's child
            // collection, whose insert handler attaches it and makes its saved state incremental.
            ScheduleLayout cloned = (ScheduleLayout)Clone();
            if (includeChildren)
            {
                foreach (ScheduleLayout layout in this.ChildLayouts)
                    cloned.ChildLayouts.Add(layout.CloneLayout(true));
            }
            return cloned;
        }
        /// <summary>
        /// Determines whether the Layout was changed after it was updated.
        /// </summary>
        public bool IsDirty()
        {
            // Without an attached control a layout always reports itself as unchanged.
            if (this._schedule != null)
            {
                if (this._isDirty)
                    return true;
				// The control's state is read fresh on each call, so every call rebuilds both
				// layouts.
				ScheduleLayout full = this._schedule.GetLayout();
                // The full merged layout of this instance is compared with the control's current
                // layout.
                return !GetFullLayout().Match(full);
            }
            return false;
        }
        /// <summary>
        /// Compares data source by reference, data member by string equality and layout strings
        /// exactly; any layout reference on either side makes the two count as different.
        /// </summary>
        private bool Match(ScheduleLayout layoutToCompare)
        {
            if (this._dataSource != layoutToCompare._dataSource)
                return false;
            if (this._dataMember != layoutToCompare._dataMember)
                return false;
            if (layoutToCompare._layoutString != this._layoutString)
                return false;
            if (layoutToCompare.LayoutReferences.Count > 0 || this.LayoutReferences.Count > 0)
                return false;
            return true;
        }
		#endregion
        #region IJanusXmlLayoutsSupport implementation
        string IJanusXmlLayoutsSupport.Identifier
        {
            get { return this._key; }
        }

        bool IJanusXmlLayoutsSupport.IsCollection
        {
            get { return false; }
        }
        /// <summary>
        /// Reads the values written by Serialize, each falling back to a default when absent, so a
        /// layout with only a key restores with empty description, no tag and an empty layout
        /// string.
        /// </summary>
        void IJanusXmlLayoutsSupport.Deserialize(Janus.Windows.Common.Layouts.JanusLayoutReader reader)
        {
            this._key = (string)JanusLayoutReader.GetPropertyValue(reader, "key", typeof(string), "");

            // References are cleared first so loading into a used instance does not keep old
            // entries.
            this.layoutReferences.Clear();
            reader.DeserializeObject("LayoutReferences", this.layoutReferences);

            this._isCurrentLayout = (bool)JanusLayoutReader.GetPropertyValue(reader, "IsCurrentLayout", typeof(bool), false);

            this._description = (string)JanusLayoutReader.GetPropertyValue(reader, "Description", typeof(string), "");
            
            // The child collection clears itself before loading, and each child loaded is attached
            // to this layout.
            reader.DeserializeObject("ChildLayouts", this.layouts);
                        
            #region Load the Tag and, if present, its type.
            // A tag that is not a string is stored together with its type name.
            string tagValue = (string)JanusLayoutReader.GetPropertyValue(reader, "DataSource", typeof(string), null);
            // When no "DataSource" entry exists the tag keeps its current value.
            if (tagValue != null)
            {
                // Read its type.
                string tagTypeName = (string)JanusLayoutReader.GetPropertyValue(reader, "DataSource.Type", typeof(string), null);
                if (tagTypeName == null)
                {
                    this._tag = tagValue;
                }
                else
                {
                    // If resolving the stored type or converting to it throws, the raw string is
                    // kept as the tag.
                    try
                    {
                        this._tag = PropertyValue.ConvertValue(tagValue, Type.GetType(tagTypeName));
                    }
                    catch
                    {
                        this._tag = tagValue;
                    }
                }
            }
            #endregion

            // The layout string is stored as raw XML, and its text is taken back out; when absent,
            // the string becomes empty.
            this._layoutString = ((RawXML)JanusLayoutReader.GetPropertyValue(reader, "ScheduleLayout", typeof(RawXML), new RawXML(""))).XML;
        }

        void IJanusXmlLayoutsSupport.Serialize(Janus.Windows.Common.Layouts.JanusLayoutWriter writer)
        {
            // Only values that differ from their defaults are written, which is why Deserialize
            // supplies defaults for each name.
            if (this._key != "")
                writer.AddValue("key", this._key);

            if (this.layoutReferences.Count > 0)
                writer.AddValue("LayoutReferences", this.layoutReferences);

            if (this._description != "")
                writer.AddValue("Description", this._description);

            if (this.layouts.Count > 0)
                writer.AddValue("ChildLayouts", this.layouts);

            if (this._layoutString != "")
                writer.AddValue("ScheduleLayout", new RawXML(this._layoutString));

            if (this._isCurrentLayout)
                writer.AddValue("IsCurrentLayout", this._isCurrentLayout);

            // For example, a tag of int 5 writes "DataSource.Type" as "System.Int32" and
            // "DataSource" as 5, which Deserialize converts back; a string tag writes no type
            // entry and is restored as a string.
            if (this._tag != null)
            {
                // It's not a string.
                if (!(this._tag is string))
                    writer.AddValue("DataSource.Type", this._tag.GetType().FullName);

                writer.AddValue("DataSource", this._tag);
            }
        }

        #endregion

        #region Data

        [DefaultValue("")]
        [Description("Represents a string that can be used to store an informational description in the layout.")]
        public string Description
        {
            get { return _description; }
            set
            {
                _description = value;
            }
        }
        [DefaultValue(null)]
        [Description("Represents the data source from which the Schedule control displays its data when this instance is the current layout.")]
        [Browsable(false)]
        public object DataSource
        {
            get { return _dataSource; }
            // A new value is pushed to the owning control at once, together with the current data
            // member; assigning the same reference does nothing.
            set
            {
                if (_dataSource != value)
                {
                    _dataSource = value;
                    if (Owner != null)
						Owner.SetDataBinding(_dataSource, _dataMember);
                }
            }
        }
        [DefaultValue("")]
        [Description("The name of a list in a data source from which the control displays its data.")]
        public string DataMember
        {
            get { return _dataMember; }
            // Rebinds the control with the current data source when the member changes; an
            // unchanged value does nothing.
            set
            {
                if (_dataMember != value)
                {
                    _dataMember = value;
                    if (Owner != null)
						Owner.SetDataBinding(_dataSource, _dataMember);
                }
            }
        }

        /// <summary>
        /// Both values are set together and the control is rebound even when they have not changed,
        /// avoiding two rebinds when both change.
        /// </summary>
        public void SetDataBinding(object dataSource, string dataMember)
        {
            _dataSource = dataSource;
			_dataMember = dataMember;
			if (this._schedule != null)
				this._schedule.SetDataBinding(_dataSource, _dataMember);
        }
        #endregion

        #region Layout Ref and Child Layouts

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        [Browsable(false)]
        public JanusLayoutReferenceCollection LayoutReferences
        {
            get { return this.layoutReferences; }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [Browsable(false)]
        public ScheduleLayoutCollection ChildLayouts
        {
            get { return this.layouts; }
        }
        #endregion

        #region Privates
        /// <summary>
        /// Called after a layout is inserted into a collection. A child layout whose string is
        /// empty or holds full settings is rewritten as a difference from its parent's merged
        /// layout; root layouts and already incremental layouts are left alone.
        /// </summary>
        internal void GenerateIncrementalSaveState()
        {
            if (this.ParentLayout != null)
            {
                if (this._layoutString == "" || !JanusLayoutMerger.IsIncrementalLayout(this._layoutString))
                {
                    JanusLayoutMerger mergeOp = new JanusLayoutMerger();
                    // This layout is both the target and the source here, so its own full settings
                    // are replaced by their incremental form.
                    mergeOp.CreateIncrementalLayout(this, this.ParentLayout.GetFullLayout(), this);
                }
            }
        }

        /// <summary>
        /// Searches depth-first, checking this layout before its children in order, and returns the
        /// first layout whose stored flag is set.
        /// </summary>
        internal ScheduleLayout GetFirstCurrentLayout()
        {
            if (this._isCurrentLayout)
                return this;

            foreach (ScheduleLayout currentLayout in this.ChildLayouts)
            {
                ScheduleLayout layout = currentLayout.GetFirstCurrentLayout();
                if (layout != null)
                    return layout;
            }

            return null;
        }
        /// <summary>
        /// An incremental layout can be saved only if its chain of parents reaches a layout with
        /// full settings; an incremental layout with no parent cannot be saved.
        /// </summary>
        internal bool AllowSerialization()
        {
            if (JanusLayoutMerger.IsIncrementalLayout(this.LayoutString))
            {
                if (ParentLayout == null)
                    return false;
                return ParentLayout.AllowSerialization();
            }
            
            return true;
        }

        #endregion

        /// <summary>
        /// Standalone means the layout does not depend on a parent: an empty string or full
        /// settings count as standalone.
        /// </summary>
        [Browsable(false)]
        public bool StandAlone
        {
            get
            {
                if (this._layoutString != "" && JanusLayoutMerger.IsIncrementalLayout(this._layoutString))
                    return false;
                return true;
            }
        }

        /// <summary>
        /// Yields a layout that can be placed in the root collection. A standalone layout is copied
        /// without children; otherwise the merged settings are combined with this layout's key,
        /// tag, description and data binding.
        /// </summary>
        public ScheduleLayout ConvertToStandAlone()
        {
            if (this.StandAlone)
                return this.CloneLayout(false);

            // Return the full merged layout.
            ScheduleLayout result = this.GetFullLayout();
            result._dataMember = this._dataMember;
            result._dataSource = this._dataSource;
            // The result is not marked current, so adding it elsewhere does not change which
            // layout the control uses.
            result._isCurrentLayout = false;
            result._key = this._key;
            result._tag = this._tag;
            result._description = this._description;
            return result;
        }


        #region IJanusLayout Members

        IJanusLayout IJanusLayout.Clone()
        {
            return (IJanusLayout)Clone();
        }

        IJanusControl IJanusLayout.Owner
        {
            get { return this.GetOwner(); }
        }

        #endregion
    }

    public class ScheduleLayoutConverter : TypeConverter
    {
        public ScheduleLayoutConverter() : base()
        {
        }

        public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
        {
            if (destinationType == typeof(InstanceDescriptor))
                return true;

            return base.CanConvertTo (context, destinationType);
        }

        /// <summary>
        /// Lets the designer write a layout as a call to the parameterless constructor. The layout
        /// is first updated from its control so the properties written afterwards hold the
        /// control's present state.
        /// </summary>
        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
        {
            if (destinationType == typeof(InstanceDescriptor))
            {
                if (value != null)
                    ((ScheduleLayout)value).Update();

                ConstructorInfo constructor = typeof(ScheduleLayout).GetConstructor(new Type[]{});
                // The descriptor is marked incomplete, so the designer also writes the layout's
                // properties after the constructor call.
                InstanceDescriptor desc = new InstanceDescriptor(constructor, new object[]{}, false);

                return desc;
            }

            return base.ConvertTo (context, culture, value, destinationType);
        }
    }

    /// <summary>
    /// Shows an hour range's sub-properties in property grids and lets the designer recreate it
    /// with its parameterless constructor.
    /// </summary>
    public class HourRangeConverter : ExpandableObjectConverter
    {
        public HourRangeConverter() : base()
        {
        }
        public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
        {
            if (destinationType == typeof(InstanceDescriptor))
                return true;

            return base.CanConvertTo(context, destinationType);
        }
        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
        {
            if (destinationType == typeof(InstanceDescriptor))
            {
                // The value itself is not used; its properties are written separately since the
                // descriptor is marked incomplete.
                ConstructorInfo constructor = typeof(ScheduleHourRange).GetConstructor(new Type[] { });
                InstanceDescriptor desc = new InstanceDescriptor(constructor, new object[] { }, false);

                return desc;
            }

            return base.ConvertTo(context, culture, value, destinationType);
        }
    }


    /// <summary>
    /// Holds either the control's root layouts or one layout's children, depending on the
    /// constructor used; the two cases differ in what may be inserted and how the owning control is
    /// found.
    /// </summary>
    public class ScheduleLayoutCollection : CollectionBase, Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport
    {
        /// <summary>
        /// Set only for the root collection; child collections reach the control through their
        /// parent layout.
        /// </summary>
        private Schedule schedule;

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
            this.Clear();
            int layoutIndex = 0;
            // Layouts are read under "ScheduleLayout0", "ScheduleLayout1" and so on until a name
            // is missing, so entries 0, 1 and 3 would load only the first two.
            PropertyValue layoutProperty = info["ScheduleLayout" + layoutIndex];

            ScheduleLayout layout;
            while (layoutProperty != null)
            {
                layout = new ScheduleLayout();
                layoutProperty.DeserializeObject(layout);
                // Adding goes through the insert checks, so in the root collection a loaded layout
                // that is not standalone raises an exception.
                this.Add(layout);

                layoutIndex++;
                layoutProperty = info["ScheduleLayout" + layoutIndex];
            }

            // if a layout was marked as current one, fill in the Schedule's CurrentLayout.
            foreach (ScheduleLayout currentLayout in this)
            {
                // Only direct members are checked and only when a control owns the collection; if
                // several are marked, each assignment replaces the previous one and the last stays
                // current.
                if (currentLayout._isCurrentLayout && this.Schedule != null)
                    this.Schedule.CurrentLayout = currentLayout;
            }            
        }

        /// <summary>
        /// Writes the layouts in list order under numbered names starting at zero with no gaps,
        /// which the loading loop depends on.
        /// </summary>
        void Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.Serialize(Janus.Windows.Common.Layouts.JanusLayoutWriter info)
        {
            int layoutIndex = 0;

            foreach (ScheduleLayout layout in this)
            {
                info.AddValue("ScheduleLayout" + layoutIndex, layout);
                layoutIndex++;
            }
        }

        private ScheduleLayout parentLayout = null;

        /// <summary>
        /// Root collection, owned directly by a control.
        /// </summary>
        internal ScheduleLayoutCollection(Schedule schedule) : base()
        {
            this.schedule = schedule;
        }
        
        /// <summary>
        /// Child collection of a layout; its owning control, if any, is found through that layout.
        /// </summary>
        internal ScheduleLayoutCollection(ScheduleLayout parentLayout) : base()
        {
            this.parentLayout = parentLayout;
        }

        internal ScheduleLayout Parent
        {
            get {return this.parentLayout;}
        }
        public Schedule Schedule
        {
            get {return this.schedule;}
        }

        /// <summary>
        /// Walks up the tree: a child collection asks its parent layout, which asks its own
        /// collection, until the root collection returns its control.
        /// </summary>
        internal Schedule GetOwnerControl()
        {
            if (this.parentLayout == null)
                return this.schedule;
            return this.parentLayout.GetOwner();
        }

        public void Add(ScheduleLayout layout)
        {
            this.List.Add(layout);
        }
        public void AddRange(ScheduleLayout[] layouts)
        {
            foreach (ScheduleLayout layout in layouts)
                this.Add(layout);
        }

        #region Collection Operations
        
        protected override void OnInsert(int index, object value)
        {
            // Rejects null, any type other than exactly ScheduleLayout (subclasses included),
            // layouts already held by a collection, and, at the root, layouts that depend on a
            // parent.
            if (value == null)
                throw new ArgumentNullException();

            if (value.GetType() != typeof(ScheduleLayout))
                throw new InvalidCastException();

            ScheduleLayout layout = (ScheduleLayout)value;

             // This layout is already assigned to a collection.
            if (layout.ParentCollection != null)
                throw new InvalidOperationException();

            // Only standalone layouts can be added to the root collection.
            if (this.parentLayout == null && !layout.StandAlone)
                throw new InvalidOperationException("This layout is not standalone. Call layout.ConvertToStandAlone() in order to convert it to a standalone one.");
        }
        protected override void OnInsertComplete(int index, object value)
        {
            ScheduleLayout layout = (ScheduleLayout)value;
            // The container must be set first, since GenerateIncrementalSaveState finds the parent
            // layout through it.
            layout.ParentCollection = this;
            layout.GenerateIncrementalSaveState();
        }

        /// <summary>The layout (in this collection or below it) marked as the current one, or null.</summary>
        internal ScheduleLayout GetCurrentLayout()
        {
            // Returns the first current layout found, searching each member and its subtree in
            // list order.
            foreach (ScheduleLayout layout in this.List)
            {
                ScheduleLayout current = layout.GetFirstCurrentLayout();
                if (current != null)
                    return current;
            }
            return null;
        }

        internal ScheduleLayout CurrentLayout
        {
            get { return this.GetCurrentLayout(); }
        }

        public void Remove(ScheduleLayout layout)
        {
            this.List.Remove(layout);
        }

        /// <summary>
        /// If the removed layout was the control's current layout, the control is left with none;
        /// the layout is then detached so it can be added elsewhere.
        /// </summary>
        protected override void OnRemoveComplete(int index, object value)
        {
            Schedule owner = this.GetOwnerControl();
            if (owner != null && owner.CurrentLayout == (ScheduleLayout)value)
                owner.CurrentLayout = null;

            ((ScheduleLayout)value).ParentCollection = null;
        }

        /// <summary>
        /// Members are detached before the list is emptied so each can join another collection
        /// later.
        /// </summary>
        protected override void OnClear()
        {
            foreach (ScheduleLayout layout in this)
                layout.ParentCollection = null;
        }

        public int IndexOf(ScheduleLayout layout)
        {
            return this.List.IndexOf(layout);
        }

        #endregion

        public ScheduleLayout this[int index]
        {
            get { return (ScheduleLayout)this.List[index];}
        }
        /// <summary>
        /// Matches keys ignoring case and returns the first match; if no key matches,
        /// ArgumentOutOfRangeException is thrown instead of returning null.
        /// </summary>
        public ScheduleLayout this[string key]
        {
            get 
            {
                foreach (ScheduleLayout layout in this)
                {
                    if (String.Compare(layout.Key, key, true) == 0)
                        return layout;
                }
                
                throw new ArgumentOutOfRangeException();
            }
        }

        public bool Contains(ScheduleLayout layout)
        {
            return this.List.Contains(layout);
        }

        /// <summary>
        /// Uses the same case-insensitive match as the string indexer, so "day" finds a layout
        /// keyed "Day".
        /// </summary>
        public bool Contains(string layoutKey)
        {
            foreach (ScheduleLayout layout in this)
            {
                if (String.Compare(layout.Key, layoutKey, true) == 0)
                    return true;
            }
            return false;
        }

        /// <summary>
        /// Same depth-first search as GetCurrentLayout, enumerating the collection instead of its
        /// inner list.
        /// </summary>
        internal ScheduleLayout GetFirstCurrentLayout()
        {
            foreach (ScheduleLayout layout in this)
            {
                ScheduleLayout currentLayout = layout.GetFirstCurrentLayout();
                if (currentLayout != null)
                    return currentLayout;
            }

            return null;
        }
    }
}
