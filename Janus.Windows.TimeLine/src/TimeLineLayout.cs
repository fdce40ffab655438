using System;
using System.ComponentModel;
using System.Diagnostics.CodeAnalysis;
using System.Drawing.Design;
using System.IO;
using System.Runtime.CompilerServices;
using System.Xml;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;
using Janus.Windows.TimeLine;

namespace Janus.Windows.TimeLine
{
	[TypeConverter(typeof(TimeLineLayoutConverter))]
	public class TimeLineLayout : System.ICloneable, Janus.Windows.Common.IJanusLayout, Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport
	{
		private string key = "";
		private object tag = null;

		private PersistenceMode persistenceMode = PersistenceMode.All;
		private string layoutString = "";

		internal bool isCurrentLayout = false;

		private Janus.Windows.TimeLine.TimeLine control;
		private TimeLineLayoutCollection owner;
		private object dataSource;
		private TimeLineLayoutCollection childLayouts;
		private bool isLayoutDirty = false;
		private bool allowEdit = true;
		/// <summary>
		/// Names of the item sections a layout holds besides the plain item list: the items the
		/// filter reads from and the items it let through.
		/// </summary>
		internal const string FilterSourceItemsKey = "FilterSourceItems";
		internal const string FilteredItemsKey = "FilteredItems";
		private string dataMember = "";
		private string description = "";
		private JanusLayoutReferenceCollection layoutReferences;

		/// <summary>
		/// Creates a new instance of the TimeLineLayout class.
		/// </summary>
		public TimeLineLayout()
		{
			this.childLayouts = new TimeLineLayoutCollection(this);
			this.layoutReferences = new JanusLayoutReferenceCollection();
		}

		/// <summary>
		/// Creates a layout from a seializad file.
		/// </summary>
		/// <param name="stream">The stream where the layour is serialized.</param>
		/// <returns>The reconstituted layout.</returns>
		[SuppressMessage("Microsoft.Design", "CA1000: DoNotDeclareStaticMembersOnGenericTypes", Scope="member", Target="Janus.Windows.TimeLine.TimeLineLayout.FromStream(System.IO.Stream):Janus.Windows.TimeLine.TimeLineLayout")] 
		public static TimeLineLayout FromStream(Stream stream)
		{
			TimeLineLayout layout = new TimeLineLayout();
			layout.InnerLoadLayout(stream);

			return layout;
		}

		/// <summary>
		/// Creates a layout from a XmlString.
		/// </summary>
		/// <param name="xmlString">The source string.</param>
		/// <returns>The reconstituted layout.</returns>
		[SuppressMessage("Microsoft.Design", "CA1000: DoNotDeclareStaticMembersOnGenericTypes", Scope="member", Target="Janus.Windows.TimeLine.TimeLineLayout.FromXMLString(System.String):Janus.Windows.TimeLine.TimeLineLayout")] 
		public static TimeLineLayout FromXMLString(string xmlString)
		{
			TimeLineLayout layout = new TimeLineLayout();
			JanusLayoutReader reader = JanusLayoutReader.FromString(xmlString);
			PropertyValue pv = reader["TimeLine"];
			if (pv == null)
				throw new ArgumentException("Invalid layout");

			pv.DeserializeObject(layout);
			return layout;
		}

		/// <summary>
		/// Creates a layout from a XmlReader.
		/// </summary>
		/// <param name="xmlReader">The reader where to read from.</param>
		/// <returns>The reconstituted layout.</returns>
		[SuppressMessage("Microsoft.Design", "CA1000: DoNotDeclareStaticMembersOnGenericTypes", Scope="member", Target="Janus.Windows.TimeLine.TimeLineLayout.FromXMLReader(System.Xml.XmlReader):Janus.Windows.TimeLine.TimeLineLayout")] 
		public static TimeLineLayout FromXMLReader(XmlReader xmlReader)
		{
			TimeLineLayout layout = new TimeLineLayout();

			XmlDocument doc = new XmlDocument();
			doc.Load(xmlReader);

			JanusLayoutReader reader = JanusLayoutReader.FromParentNode(doc);
			PropertyValue pv = reader["TimeLine"];
			if (pv == null)
				throw new ArgumentException("Invalid layout");

			pv.DeserializeObject(layout);
			return layout;
		}

		/// <summary>
		/// Gets the TimeLine control of the owner collection.
		/// </summary>
		internal Janus.Windows.TimeLine.TimeLine GetOwnerControl()
		{
			if (this.owner != null)
				return this.owner.GetOwner();

			return null;
		}

		/// <summary>
		/// Gets or sets the layout to inherit properties from.
		/// </summary>
		[Browsable(false)]
		public TimeLineLayout ParentLayout
		{
			get
			{
				if (this.owner != null)
					return this.owner.ParentLayout;

				return null;
			}
		}

		/// <summary>
		/// Gets or sets the parent TimeLine control.
		/// </summary>
		[SpecialName]
		internal Janus.Windows.TimeLine.TimeLine Control
		{
			get 
			{
				return this.control;
			}
		}

		/// <summary>
		/// Gets or sets the parent TimeLine control.
		/// </summary>
		[SpecialName]
		internal void SetControl(Janus.Windows.TimeLine.TimeLine value)
		{
			if (this.control != value)
			{
				if (value == null)
				{
					this.isCurrentLayout = false;
				}

				this.control = value;

				if (this.control != null)
				{
					isCurrentLayout = true;
				}
			}
		}

		/// <summary>
		/// Gets or sets a value associated to the layout. The value must be unique for the TimeLine control.
		/// </summary>
		[DefaultValue("")]
		public string Key
		{
			get
			{
				return this.key;
			}
			set
			{
				if (this.key != value)
				{
					// The uniqueness check is skipped for changes that differ only in case. For
					// example, renaming "a" to "A" does not look the key up in the owner.
					if (this.owner != null && string.Compare(this.key, value, true) != 0)
					{
						if (this.owner.Contains(value))
							throw new InvalidOperationException("The Key property must be unique for a layout.");
					}
					key = value;
				}
			}
		}

		/// <summary>
		/// Stores user-defined data.
		/// </summary>
		[DefaultValue(null)]
		[TypeConverter(typeof(StringConverter))]
		public object Tag
		{
			get
			{
				return this.tag;
			}
			set
			{
				tag = value;
			}
		}

		/// <summary>
		/// Represents the persistence of the items in the layout.
		/// </summary>
		[SpecialName]
		internal PersistenceMode GetPersistenceMode()
		{
			return this.persistenceMode;
		}

		/// <summary>
		/// Represents the persistence of the items in the layout.
		/// </summary>
		[SpecialName]
		internal void SetPersistenceMode(PersistenceMode value)
		{
			this.persistenceMode = value;
		}
		
		/// <summary>
		/// Returns a string that represents the layout.
		/// </summary>
		[Browsable(false)]
		[DefaultValue("")]
		[Localizable(true)]
		public string LayoutString
		{
			get
			{
				return layoutString;
			}
			set
			{
				layoutString = value;
			}
		}

		/// <summary>
		/// Determines if this is the current layout of the TimeLine control.
		/// </summary>
		[DefaultValue(false)]
		public bool IsCurrentLayout
		{
			get
			{
				if (GetOwnerControl() != null)
				{
					// When the layout is in a collection tied to a control, the control's
					// CurrentLayout decides the answer and the local flag is ignored.
					if (GetOwnerControl().CurrentLayout == this)
						return true;

					return false;
				}

				return isCurrentLayout;
			}
			set
			{
				// When the layout is owned, setting this property changes the control's
				// CurrentLayout instead of the flag. Setting false clears the current layout even
				// when a different layout is current.
				if (this.owner != null)
				{
					if (value)
						this.owner.GetOwner().CurrentLayout = this;
					else
						this.owner.GetOwner().CurrentLayout = null;

					return;
				}

				isCurrentLayout = value;
			}
		}

		/// <summary>
		/// Gets a layout that contains the inherited layout properties
		/// from its parents.
		/// </summary>
		/// <returns>The inherited layout.</returns>
		/// <summary>
		/// False once the layout was replaced as the current layout; such a layout cannot be made
		/// current or loaded again until it is reloaded.
		/// </summary>
		internal bool AllowEdit
		{
			get { return this.allowEdit; }
			set { this.allowEdit = value; }
		}

		internal TimeLineLayout GetInheritedLayout()
		{
			// Merging recurses up to the root. A layout with no parent is returned as itself, not
			// as a copy, so callers must not change the result on that path.
			if (this.ParentLayout == null)
				return this;

			JanusLayoutMerger merger = new JanusLayoutMerger();
			TimeLineLayout parentLayout = this.ParentLayout.GetInheritedLayout();

			TimeLineLayout resultLayout = new TimeLineLayout();
			merger.MergeLayouts(resultLayout, parentLayout, this);
			// Data binding is never taken from parents; it always comes from this layout.
			resultLayout.dataMember = this.DataMember;
			resultLayout.dataSource = this.dataSource;

			return resultLayout;
		}

		/// <summary>
		/// Gets or sets the owner collection.
		/// </summary>
		[SpecialName]
		internal TimeLineLayoutCollection GetOwner()
		{
			return this.owner;
		}

		/// <summary>
		/// Gets or sets the owner collection.
		/// </summary>
		[SpecialName]
		internal void SetOwner(TimeLineLayoutCollection value)
		{
			this.owner = value;
		}
		
		/// <summary>
		/// Updates the layout from the parent Options.
		/// </summary>
		public void Update()
		{
			if (control != null)
			{
				// A root layout takes a full snapshot of the control. A child stores only its
				// differences from its parent's merged layout.
				if (this.ParentLayout == null)
				{
					// Update the layout from the options.
					TimeLineLayout layout = control.GetLayout();
					layoutString = layout.layoutString;
					// This shares the control layout's reference collection instead of copying its
					// entries.
					layoutReferences = layout.LayoutReferences;
					dataSource = layout.dataSource;
					dataMember = layout.dataMember;
					isLayoutDirty = false;
				}
				else
				{
					// Update the layout from the control.
					JanusLayoutMerger merger = new JanusLayoutMerger();

					TimeLineLayout optionsLayout = control.GetLayout();
					this.dataSource = optionsLayout.dataSource;
					this.dataMember = optionsLayout.dataMember;

					merger.CreateIncrementalLayout(this, this.ParentLayout.GetInheritedLayout(), optionsLayout);
					isLayoutDirty = false;
				}
			}
		}

		/// <summary>
		/// Serializes the layout to a specified stream.
		/// </summary>
		/// <param name="stream">The stream where to serialize the layout.</param>
		public void Save(Stream stream)
		{
			PropertyValue pv = new PropertyValue("TimeLine", this);
			pv.LayoutType = "Janus.Windows.TimeLine.TimeLineLayout";
			// The second argument is true only here, for stream output; the XML string and
			// XmlWriter paths pass false.
			JanusLayoutWriter writer = new JanusLayoutWriter(pv, true);

			writer.FillStream(stream);
		}

		/// <summary>
		/// Serializes the layout to a specified XmlWriter.
		/// </summary>
		/// <param name="xmlWriter">The stream where to serialize the layout.</param>
		public void Save(XmlWriter xmlWriter)
		{
			PropertyValue pv = new PropertyValue("TimeLine", this);
			pv.LayoutType = "Janus.Windows.TimeLine.TimeLineLayout";
			JanusLayoutWriter writer = new JanusLayoutWriter(pv, false);

			// Written raw, so the XmlWriter neither checks nor escapes the layout text.
			xmlWriter.WriteRaw(writer.ToString());
		}

		/// <summary>
		/// Gets the layout as an XML string.
		/// </summary>
		/// <returns>The layout as string.</returns>
		public string GetXmlString()
		{
			PropertyValue pv = new PropertyValue("TimeLine", this);
			pv.LayoutType = "Janus.Windows.TimeLine.TimeLineLayout";
			JanusLayoutWriter writer = new JanusLayoutWriter(pv, false);

			return writer.ToString();
		}

		private void InnerLoadLayout(Stream stream)
		{
			JanusLayoutReader reader = JanusLayoutReader.FromStream(stream);
			PropertyValue pv = reader["TimeLine"];
			if (pv == null)
				throw new ArgumentException("Invalid layout file.");

			// Presence of the TimeLine entry is checked first, so a stream without it throws
			// ArgumentException instead of loading an empty layout.
			reader.DeserializeObject("TimeLine", this);
		}

		/// <summary>
		/// Clones the TimeLine layout.
		/// </summary>
		public object Clone()
		{
			// The copy has no owner, no control and no child layouts, and isCurrentLayout is
			// false. References are added one by one, so the reference objects themselves are
			// shared.
			TimeLineLayout target = new TimeLineLayout();
			target.key = this.key;

			foreach (JanusLayoutReference reference in this.layoutReferences)
			{
				target.LayoutReferences.Add(reference);
			}

			target.layoutString = this.layoutString;
			target.dataMember = this.dataMember;
			target.dataSource = this.dataSource;
			target.description = this.description;
			target.tag = this.tag;

			return target;
		}

		/// <summary>
		/// Clones the layout.
		/// </summary>
		/// <param name="includeChildren">Determines if the layout children are cloned.</param>
		/// <returns>The clone of the layout.</returns>
		public TimeLineLayout CloneLayout(bool includeChildren)
		{
			TimeLineLayout clone = (TimeLineLayout)this.Clone();
			if (includeChildren)
			{
				foreach (TimeLineLayout childLayout in this.childLayouts)
				{
					// Each child is cloned deeply and added to the clone's own child collection.
					clone.childLayouts.Add(childLayout.CloneLayout(true));
				}
			}

			return clone;
		}

		/// <summary>
		/// Determines if th layout is dirty.
		/// </summary>
		/// <returns>True if the layout is dirty, False if the layout is not dirty.</returns>
		public bool IsDirty()
		{
			if (Control != null)
			{
				if (isLayoutDirty)
					return true;

				// Sync the layout. The LayoutString property is updated from the Control instance.
				TimeLineLayout controlLayout = Control.GetLayout();
				// The layout counts as dirty whenever either side has any layout references,
				// because Equals returns false in that case.
				bool isDirty = !controlLayout.Equals(GetInheritedLayout());

				return isDirty;
			}

			return false;
		}

		/// <summary>
		/// A description for the layout.
		/// </summary>
		[Description("Represents a string that can be used to store an informational description in the layout.")]
		[DefaultValue("")]
		public string Description
		{
			get
			{
				return this.description;
			}
			set
			{
				this.description = value;
			}
		}

		/// <summary>
		/// Determines if the object is equal to another layout.
		/// </summary>
		/// <param name="layout">The layout to compare.</param>
		/// <returns>true if the two objects are equal, false if they are not equal.</returns>
		private bool Equals(TimeLineLayout layout)
		{
			if (this.dataSource != layout.dataSource) return false;
			if (this.dataMember != layout.dataMember) return false;
			if (layout.layoutString != this.layoutString) return false;
			if (layout.LayoutReferences.Count > 0) return false;
			if (this.layoutReferences.Count > 0) return false;

			return true;
		}

		#region IJanusXmlLayoutsSupport Members

		/// <summary>
		/// Serializes the layout to the specified reader.
		/// </summary>
		/// <param name="reader">The reader where to deserialize the layout from.</param>
		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader reader)
		{
			// A missing Id gives an empty key, and the key is assigned directly without the
			// uniqueness check in the Key setter.
			this.key = (string)JanusLayoutReader.GetPropertyValue(reader, "Id", typeof(string), "");

			this.layoutReferences.Clear();

			reader.DeserializeObject("LayoutReferences", this.layoutReferences);

			this.isCurrentLayout = (bool)JanusLayoutReader.GetPropertyValue(reader, "IsCurrentLayout", typeof(bool), false);
			this.description = (string)JanusLayoutReader.GetPropertyValue(reader, "Description", typeof(string), "");

			// Child layouts read from the XML are merged into the existing collection rather than
			// replacing it.
			this.childLayouts.MergeIntoCollection = true;
			reader.DeserializeObject("ChildLayouts", this.childLayouts);

			// The tag is read as a string. TagType, written only for non-string tags, is used to
			// convert it back; if the conversion fails, the raw string is kept.
			object tag = JanusLayoutReader.GetPropertyValue(reader, "Tag", typeof(string), null);
			if (tag != null)
			{
				string tagType = (string)JanusLayoutReader.GetPropertyValue(reader, "TagType", typeof(string), null);
				if (tagType == null)
				{
					this.tag = tag;
				}
				else
				{
					try
					{
						this.tag = PropertyValue.ConvertValue((string)tag, System.Type.GetType(tagType));
					}
					catch
					{
						this.tag = tag;
					}
				}
			}

			
			this.layoutString = ((RawXML)JanusLayoutReader.GetPropertyValue(reader, "RawXML", typeof(RawXML), new RawXML(""))).XML;
		}

		/// <summary>
		/// Serializes the layout to the specified writer.
		/// </summary>
		/// <param name="writer">The writer where to serialize the table.</param>
		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter writer)
		{
			// Empty or default values are left out of the output, and Deserialize supplies the
			// same defaults when they are missing, so a save and reload round trip keeps them.
			if (this.key != "")
				writer.AddValue("Id", this.key);

			if (this.layoutReferences.Count > 0)
				writer.AddValue("LayoutReferences", this.layoutReferences);

			if (this.description != "")
				writer.AddValue("Description", this.description);

			if (this.layoutString != "")
				writer.AddValue("RawXML", new RawXML(this.layoutString));

			// Only the local flag is written, not the control-based IsCurrentLayout result.
			if (isCurrentLayout)
				writer.AddValue("IsCurrentLayout", this.isCurrentLayout);

			if (this.tag != null)
			{
				if (!(this.tag is string))
					writer.AddValue("TagType", this.tag.GetType().FullName);
				writer.AddValue("Tag", this.tag);
			}

			if (this.childLayouts.Count > 0)
				writer.AddValue("ChildLayouts", this.childLayouts);
		}

		/// <summary>
		/// Gets the identifier of the table.
		/// </summary>
		string IJanusXmlLayoutsSupport.Identifier
		{
			get
			{
				return this.key;
			}
		}

		/// <summary>
		/// Gets if the object represents a collection.
		/// </summary>
		bool IJanusXmlLayoutsSupport.IsCollection
		{
			get
			{
				return false;
			}
		}
		#endregion

		/// <summary>
		/// Gets or sets the data source.
		/// </summary>
		[Description("Represents the data source from which the TimeLine control displays its data when this instance is the current layout.")]
		[DefaultValue(null)]
		public object DataSource
		{
			get
			{
				return this.dataSource;
			}
			set
			{
				// The binding is reapplied to the control only when the value actually changes and
				// a control is attached.
				if (this.dataSource != value)
				{
					this.dataSource = value;
					if (this.control != null)
					{
						this.control.SetDataBinding(this.dataSource, this.dataMember);
					}
				}
			}
		}

		/// <summary>
		/// Represents the name of the data member from which the TimeLine component gets its properties.
		/// </summary>
		[Description("The name of a list in a data source from which the control displays its data.")]
		[DefaultValue("")]
		public string DataMember
		{
			get
			{
				return this.dataMember;
			}
			set
			{
				if (this.dataMember != value)
				{
					this.dataMember = value;
					if (this.control != null)
					{
						this.control.SetDataBinding(this.dataSource, this.dataMember);
					}
				}
			}
		}

		/// <summary>
		/// Sets the binding used by the layout to display the data.
		/// </summary>
		/// <param name="dataSource">The data source.</param>
		/// <param name="dataMember">The data member.</param>
		public void SetDataBinding(object dataSource, string dataMember)
		{
			// Unlike the property setters, this always reapplies the binding, even when nothing
			// changed.
			this.dataSource = dataSource;
			this.dataMember = dataMember;

			if (this.control != null)
			{
				this.control.SetDataBinding(this.dataSource, this.dataMember);
			}
		}

		#region IJanusLayout Members

		Janus.Windows.Common.IJanusLayout Janus.Windows.Common.IJanusLayout.Clone()
		{
			return (Janus.Windows.Common.IJanusLayout)this.Clone();
		}

		Janus.Windows.Common.IJanusControl Janus.Windows.Common.IJanusLayout.Owner
		{
			get
			{
				return this.GetOwnerControl();
			}
		}

		#endregion

		/// <summary>
		/// Specifies the child layouts of the current layout.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TimeLineLayoutCollection ChildLayouts
		{
			get
			{
				return this.childLayouts;
			}
		}

		internal void UpdateIncrementalLayout()
		{
			if (this.ParentLayout != null)
			{
				// A child with an empty or full layout string is reduced to its differences from
				// the parent. Root layouts are left as they are.
				if (this.LayoutString == "" || !JanusLayoutMerger.IsIncrementalLayout(this.LayoutString))
				{
					JanusLayoutMerger merger = new JanusLayoutMerger();
					merger.CreateIncrementalLayout(this, this.ParentLayout.GetInheritedLayout(), this);
				}
			}
		}

		/// <summary>
		/// Gets the current layout from the layout parents.
		/// </summary>
		/// <returns>The current layout, or null if none is current.</returns>
		internal TimeLineLayout GetCurrentLayout()
		{
			// The search is depth-first in child order and returns the first layout whose local
			// flag is set.
			if (this.isCurrentLayout)
			{
				return this;
			}

			foreach (TimeLineLayout childLayout in this.childLayouts)
			{
				TimeLineLayout gotLayout = childLayout.GetCurrentLayout();
				if (gotLayout != null)
					return gotLayout;
			}

			return null;
		}

		/// <summary>
		/// Gets a value indicating that the layout is stand alone or its 
		/// layout details are not complete.
		/// </summary>
		[SpecialName]
		internal bool IsStandAlone()
		{
			// A layout counts as stand alone if it is complete or its ancestors eventually supply
			// a complete layout. An incremental layout with no parent is not stand alone.
			if (JanusLayoutMerger.IsIncrementalLayout(this.LayoutString))
			{
				if (this.ParentLayout == null)
					return false;

				return this.ParentLayout.IsStandAlone();
			}

			return true;
		}

		/// <summary>
		/// Gets if the layout has incomplete layout details which are 
		/// defined by the parent layout. The source layout is created 
		/// whenever the user invokes the SaveLayout method on the parent
		/// options.
		/// </summary>
		/// <value>true, if the object represents an incremental layout, false (default) if this object is stand alone.</value>
		/// <remarks>If the IsIncremental property returns false, this indicates that the object is fully initialized
		/// and contains all the layout details.</remarks>
		[Browsable(false)]
		public bool StandAlone
		{
			get
			{
				// An empty layout string counts as stand alone.
				if (this.LayoutString != "" && JanusLayoutMerger.IsIncrementalLayout(this.LayoutString))
				{
					return false;
				}

				return true;
			}
		}

		/// <summary>
		/// Converts the layout that represents an incremental layout to a
		/// stand alone layout, by applying all the layout properties.
		/// </summary>
		/// <remarks>Always returns a new instance of the layout (a copy).</remarks>
		/// <returns>The converted layout.</returns>
		public TimeLineLayout ConvertToStandAlone()
		{
            if (StandAlone)
            {
                // This returns a copy even when the layout is already stand alone, so callers
                // always get a new instance.
                return CloneLayout(false);
            }

            TimeLineLayout layout;

            // GetInheritedLayout returns a new merged instance when a parent exists; without a
            // parent a copy is taken so this instance is not changed.
            layout = this.ParentLayout == null ? CloneLayout(false) : this.GetInheritedLayout();

            layout.dataMember = this.DataMember;
            layout.dataSource = this.DataSource;
            layout.isCurrentLayout = false;
            layout.key = this.key;
            layout.tag = this.tag;
            layout.description = this.description;

            return layout;
		}

		/// <summary>
		/// The layout references.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		public JanusLayoutReferenceCollection LayoutReferences
		{
			get
			{
				return this.layoutReferences;
			}
		}
	}
}
