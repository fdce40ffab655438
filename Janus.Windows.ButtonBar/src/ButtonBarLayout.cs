/*
 * Saves and restores the state of a ButtonBar as a layout string, with an optional key,
 * description, tag, layout references and nested child layouts. The static factories parse XML,
 * look for the root entry and fill a new layout through the layout-support Deserialize, while the
 * Save methods and GetXmlString write it back out under the same root. A layout in a collection
 * finds its bar through its parent collection. A child layout's string may hold only its
 * differences from its parent, so reading and comparing go through GetResolvedLayout, which merges
 * down the chain. Update and IsDirty work only after BindTo has given the layout a bar.
 */
using System;
using System.ComponentModel;
using System.IO;
using System.Xml;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.ButtonBar
{
	/// <summary>
	/// A saved state of a ButtonBar: the control's properties, groups and items as layout XML
	/// (LayoutString). A layout in a layout's ChildLayouts stores only its differences from its
	/// parent.
	/// </summary>
	public class ButtonBarLayout : ICloneable, IJanusLayout
	{
		/// <summary>
		/// FromReader looks for this entry name and GetWriter writes it, so only XML saved under
		/// this name can be loaded back.
		/// </summary>
		private const string RootName = "ButtonBarLayout";

		/// <summary>
		/// Set only by BindTo; Update and IsDirty read it, while the owning bar is found through
		/// parentCollection instead.
		/// </summary>
		private ButtonBar buttonBar;
		private ButtonBarLayoutCollection parentCollection;
		private readonly ButtonBarLayoutCollection childLayouts;
		private JanusLayoutReferenceCollection layoutReferences = new JanusLayoutReferenceCollection();
		private string key = "";
		private object tag;
		private string layoutString = "";
		private string description = "";
		internal bool isCurrentLayout;

		public ButtonBarLayout()
		{
			this.childLayouts = new ButtonBarLayoutCollection(this);
		}

		public static ButtonBarLayout FromStream(Stream stream)
		{
			return FromReader(JanusLayoutReader.FromStream(stream));
		}

		public static ButtonBarLayout FromXMLString(string xmlString)
		{
			return FromReader(JanusLayoutReader.FromString(xmlString));
		}

		public static ButtonBarLayout FromXMLReader(XmlReader xmlReader)
		{
			XmlDocument document = new XmlDocument();
			document.Load(xmlReader);
			return FromReader(JanusLayoutReader.FromParentNode(document));
		}

		private static ButtonBarLayout FromReader(JanusLayoutReader reader)
		{
			// A missing root entry throws an ArgumentException instead of returning an empty
			// layout.
			PropertyValue value = reader[RootName];
			if (value == null)
				throw new ArgumentException("The stream holds no ButtonBar layout.");
			ButtonBarLayout layout = new ButtonBarLayout();
			value.DeserializeObject(layout);
			return layout;
		}

		[DefaultValue("")]
		public string Key
		{
			get { return this.key; }
			set
			{
				// Another layout of the same collection may not have the key already.
				if (this.parentCollection != null && string.Compare(this.key, value, true) != 0 && this.parentCollection.Contains(value))
					throw new InvalidOperationException("There is already an object in the collection with this key.");
				this.key = value;
			}
		}

		[DefaultValue(null), TypeConverter(typeof(StringConverter))]
		public object Tag
		{
			get { return this.tag; }
			set { this.tag = value; }
		}

		[DefaultValue("")]
		public string Description
		{
			get { return this.description; }
			set { this.description = value; }
		}

		[DefaultValue(""), Browsable(false), Localizable(true)]
		public string LayoutString
		{
			get { return this.layoutString; }
			set { this.layoutString = value; }
		}

		/// <summary>
		/// Whether the layout is its bar's CurrentLayout; a layout outside a bar keeps the flag.
		/// </summary>
		[DefaultValue(false)]
		public bool IsCurrentLayout
		{
			get
			{
				ButtonBar bar = this.GetButtonBar();
				// Inside a bar, the bar's CurrentLayout decides and the stored flag is ignored.
				if (bar != null)
					return bar.CurrentLayout == this;
				return this.isCurrentLayout;
			}
			set
			{
				ButtonBar bar = this.GetButtonBar();
				if (bar != null)
					bar.CurrentLayout = value ? this : null;
				else
					this.isCurrentLayout = value;
			}
		}

		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public ButtonBarLayoutCollection ChildLayouts
		{
			get { return this.childLayouts; }
		}

		[Browsable(false)]
		public ButtonBarLayout ParentLayout
		{
			get { return this.parentCollection == null ? null : this.parentCollection.ParentLayout; }
		}

		internal ButtonBarLayoutCollection ParentCollection
		{
			get { return this.parentCollection; }
			set { this.parentCollection = value; }
		}

		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), EditorBrowsable(EditorBrowsableState.Advanced)]
		public JanusLayoutReferenceCollection LayoutReferences
		{
			get { return this.layoutReferences; }
		}

		/// <summary>
		/// The bar whose Layouts hold this layout, directly or through parent layouts.
		/// </summary>
		internal ButtonBar GetButtonBar()
		{
			return this.parentCollection == null ? null : this.parentCollection.GetButtonBar();
		}

		/// <summary>
		/// Binds the layout to the bar it is current in, or unbinds it (null).
		/// </summary>
		internal void BindTo(ButtonBar bar)
		{
			this.buttonBar = bar;
			this.isCurrentLayout = bar != null;
		}

		/// <summary>
		/// An incremental layout can be loaded only when its parents down to a full one exist.
		/// </summary>
		internal bool IsResolvable
		{
			get
			{
				// The chain must end in a full layout: an incremental child of a full parent
				// resolves, but an incremental layout with no parent does not.
				if (JanusLayoutMerger.IsIncrementalLayout(this.layoutString))
					return this.ParentLayout != null && this.ParentLayout.IsResolvable;
				return true;
			}
		}

		/// <summary>
		/// The full layout: this one, or for a child layout its differences merged over its
		/// resolved parent.
		/// </summary>
		internal ButtonBarLayout GetResolvedLayout()
		{
			// Recursion resolves from the root down, e.g. for root, child and grandchild the child
			// is merged over the root, and then the grandchild over that result.
			if (this.ParentLayout == null)
				return this;
			ButtonBarLayout merged = new ButtonBarLayout();
			// The merged result is a new layout outside any collection, so the stored strings of
			// this layout and its parents stay unchanged.
			new JanusLayoutMerger().MergeLayouts(merged, this.ParentLayout.GetResolvedLayout(), this);
			return merged;
		}

		/// <summary>
		/// The first layout flagged current: this one, then its children in order.
		/// </summary>
		internal ButtonBarLayout FindCurrentLayout()
		{
			if (this.isCurrentLayout)
				return this;
			foreach (ButtonBarLayout child in this.childLayouts)
			{
				ButtonBarLayout found = child.FindCurrentLayout();
				if (found != null)
					return found;
			}
			return null;
		}

		/// <summary>
		/// Takes the state of the bar the layout is current in.
		/// </summary>
		public void Update()
		{
			if (this.buttonBar == null)
				return;
			ButtonBarLayout current = this.buttonBar.GetLayout();
			// A top-level layout takes the bar's full string and its reference collection object
			// itself, while a child keeps only its differences from its resolved parent.
			if (this.ParentLayout == null)
			{
				this.layoutReferences = current.layoutReferences;
				this.layoutString = current.layoutString;
			}
			else
				new JanusLayoutMerger().CreateIncrementalLayout(this, this.ParentLayout.GetResolvedLayout(), current);
		}

		public bool IsDirty()
		{
			if (this.buttonBar == null)
				return false;
			// The strings are compared as text, so any difference between the bar's state and the
			// resolved layout counts as dirty.
			return this.buttonBar.GetLayout().layoutString != this.GetResolvedLayout().layoutString;
		}

		public void Save(Stream stream)
		{
			// Only Save(Stream) passes true to the writer, while the XML-string paths pass false.
			this.GetWriter(true).FillStream(stream);
		}

		public void Save(XmlWriter xmlWriter)
		{
			xmlWriter.WriteRaw(this.GetWriter(false).ToString());
		}

		public string GetXmlString()
		{
			return this.GetWriter(false).ToString();
		}

		private JanusLayoutWriter GetWriter(bool stream)
		{
			PropertyValue value = new PropertyValue(RootName, this);
			value.LayoutType = typeof(ButtonBarLayout).FullName;
			return new JanusLayoutWriter(value, stream);
		}

		public object Clone()
		{
			// The copy starts outside any collection with no child layouts and with
			// isCurrentLayout false, and each reference is a new entry that points at the same
			// Instance.
			ButtonBarLayout copy = new ButtonBarLayout();
			copy.key = this.key;
			copy.tag = this.tag;
			copy.description = this.description;
			copy.layoutString = this.layoutString;
			foreach (JanusLayoutReference reference in this.layoutReferences)
				copy.layoutReferences.Add(new JanusLayoutReference(reference.ReferenceId, reference.Instance));
			return copy;
		}

		IJanusLayout IJanusLayout.Clone()
		{
			return (IJanusLayout)this.Clone();
		}

		IJanusControl IJanusLayout.Owner
		{
			get { return this.GetButtonBar(); }
		}

		object IJanusLayout.DataSource
		{
			get { return null; }
			set { throw new NotSupportedException(); }
		}

		string IJanusLayout.DataMember
		{
			get { return ""; }
			set { throw new NotSupportedException(); }
		}

		void IJanusLayout.SetDataBinding(object dataSource, string dataMember)
		{
			throw new NotSupportedException();
		}

		string IJanusXmlLayoutsSupport.Identifier
		{
			get { return this.key; }
		}

		bool IJanusXmlLayoutsSupport.IsCollection
		{
			get { return false; }
		}

		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter writer)
		{
			// Values at their defaults are not written, and Deserialize puts those same defaults
			// back when an entry is absent, so a save and load keeps the state.
			if (this.key != "")
				writer.AddValue("Key", this.key);
			if (this.description != "")
				writer.AddValue("Description", this.description);
			if (this.layoutReferences.Count > 0)
				writer.AddValue("LayoutReferences", this.layoutReferences);
			if (this.layoutString != "")
				writer.AddValue("LayoutString", new RawXML(this.layoutString));
			if (this.isCurrentLayout)
				writer.AddValue("IsCurrentLayout", true);
			// The tag is saved as its ToString text and read back as a string, so a tag of another
			// type comes back as text.
			if (this.tag != null)
				writer.AddValue("Tag", this.tag.ToString());
			if (this.childLayouts.Count > 0)
				writer.AddValue("ChildLayouts", this.childLayouts);
		}

		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader reader)
		{
			this.key = (string)JanusLayoutReader.GetPropertyValue(reader, "Key", typeof(string), "");
			this.description = (string)JanusLayoutReader.GetPropertyValue(reader, "Description", typeof(string), "");
			// Old references are cleared first so none are left over from the earlier state.
			this.layoutReferences.Clear();
			reader.DeserializeObject("LayoutReferences", this.layoutReferences);
			this.layoutString = ((RawXML)JanusLayoutReader.GetPropertyValue(reader, "LayoutString", typeof(RawXML), new RawXML(""))).XML;
			this.isCurrentLayout = (bool)JanusLayoutReader.GetPropertyValue(reader, "IsCurrentLayout", typeof(bool), false);
			this.tag = JanusLayoutReader.GetPropertyValue(reader, "Tag", typeof(string), null);
			// Child layouts are read into the existing collection, which was created with this
			// layout as its parent.
			reader.DeserializeObject("ChildLayouts", this.childLayouts);
		}
	}
}
