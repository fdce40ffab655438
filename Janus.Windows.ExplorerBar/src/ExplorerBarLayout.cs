/*
 * Represents a saved ExplorerBar layout that can be written as XML and arranged in a tree: each
 * layout holds child layouts and finds its parent through the collection it belongs to. A child's
 * LayoutString may be incremental, holding only its differences from the parent. GetResolvedLayout
 * merges the parent chain into a full layout, while Update and EnsureIncrementalLayout produce the
 * incremental form. The static From methods, the Save methods and GetXmlString wrap the layout in
 * a PropertyValue under one fixed root name. The explicit Serialize and Deserialize members carry
 * its fields, and IsDirty compares the control's live layout with the resolved one.
 */
namespace Janus.Windows.ExplorerBar
{
    using System;
    using System.Collections;
    using System.Runtime.CompilerServices;
    using Janus.Windows.Common.Layouts;
    using Janus.Windows.Common;
    using System.ComponentModel.Design;
    using System.ComponentModel.Design.Serialization;
    using System.ComponentModel;
    using System.IO;
    using System.Xml;
    
    [TypeConverter(typeof(ExplorerBarLayoutConverter))]
    public class ExplorerBarLayout : ICloneable, IJanusLayout, IJanusXmlLayoutsSupport
    {
        // Fields
        private ExplorerBar explorerBar;
        /// <summary>
        /// The collection that contains this layout. ParentLayout and GetExplorerBar both go
        /// through it, so a layout outside any collection has no parent and no control.
        /// </summary>
        private ExplorerBarLayoutCollection parentCollection;
        /// <summary>
        /// Created with this layout as its owner, which is how the children reach their
        /// ParentLayout.
        /// </summary>
        private ExplorerBarLayoutCollection childLayouts;
        private JanusLayoutReferenceCollection layoutReferences;
        
        // Static Methods
        public static ExplorerBarLayout FromStream(System.IO.Stream stream)
        {
            // LoadFromStream throws ArgumentException if the stream has no root entry.
            ExplorerBarLayout layout = new ExplorerBarLayout();
            layout.LoadFromStream(stream);
            return layout;
        }
        
        /// <summary>
        /// Looks up the same root name that the save methods write; when it is missing, it throws
        /// ArgumentException instead of returning an empty layout.
        /// </summary>
        public static ExplorerBarLayout FromXMLString(string xmlString)
        {
            ExplorerBarLayout layout;
            JanusLayoutReader reader;
            PropertyValue value;
            layout = new ExplorerBarLayout();
            reader = JanusLayoutReader.FromString(xmlString);
            value = reader[b.a("ᒮᓡᓙᓕᓘᓛᓎᓛᒫᓊᓛᒵᓊᓢᓘᓞᓝ")];
            if (value == null) {
                throw new System.ArgumentException(b.a("ᒲᓗᓟᓊᓕᓒᓍᒉᓡᓖᓕᒉᓜᓝᓛᓒᓗᓐ"));
            }
            value.DeserializeObject(layout);
            return layout;
        }
        
        /// <summary>
        /// Loads the whole reader into an XmlDocument first, so that JanusLayoutReader can work
        /// from the document node.
        /// </summary>
        public static ExplorerBarLayout FromXMLReader(System.Xml.XmlReader xmlReader)
        {
            ExplorerBarLayout layout;
            XmlDocument document;
            JanusLayoutReader reader;
            PropertyValue value;
            layout = new ExplorerBarLayout();
            document = new XmlDocument();
            document.Load(xmlReader);
            reader = JanusLayoutReader.FromParentNode(document);
            value = reader[b.a("ᒮᓡᓙᓕᓘᓛᓎᓛᒫᓊᓛᒵᓊᓢᓘᓞᓝ")];
            if (value == null) {
                throw new System.ArgumentException(b.a("ᒲᓗᓟᓊᓕᓒᓍᒉᓡᓖᓕ"));
            }
            value.DeserializeObject(layout);
            return layout;
        }
        
        // Fields
        private string key;
        /// <summary>
        /// A string tag is saved as is. Any other tag is saved with its type name so that
        /// Deserialize can convert it back.
        /// </summary>
        private object tag;
        private string layoutString;
        /// <summary>
        /// Consulted by the IsCurrentLayout getter only when no control can be reached through the
        /// parent collection. FindCurrentLayout and Serialize read this field directly.
        /// </summary>
        internal bool isCurrentLayout;
        /// <summary>
        /// Cleared by Update. When it is true, IsDirty returns true without doing the comparison.
        /// </summary>
        private bool isDirty;
        private string description;
        
        // Constructors
        public ExplorerBarLayout()
        {
            this.key = b.a("");
            this.tag = null;
            this.layoutString = b.a("");
            this.isCurrentLayout = false;
            this.isDirty = false;
            this.description = b.a("");
            // Passing this as owner links each child added later back to this layout.
            this.childLayouts = new ExplorerBarLayoutCollection(this);
            this.layoutReferences = new JanusLayoutReferenceCollection();
        }
        
        // Methods
        internal ExplorerBar GetExplorerBar()
        {
            // Finds the control only through the collection chain; the explorerBar field that
            // OwnerExplorerBar sets is not consulted here.
            if (this.parentCollection != null) {
                return this.parentCollection.GetExplorerBar();
            }
            return null;
        }
        
        // Properties
        [Browsable(false)]
        public ExplorerBarLayout ParentLayout
        {
            get
            {
                // Null for a layout outside any collection, and GetResolvedLayout and IsResolvable
                // treat such a layout as a root.
                if (this.parentCollection != null) {
                    return this.parentCollection.ParentLayout;
                }
                return null;
            }
        }
        
        /// <summary>
        /// Assigning a control marks the layout as current, and assigning null clears that flag.
        /// Assigning the control it already has changes nothing.
        /// </summary>
        internal ExplorerBar OwnerExplorerBar
        {
            get
            {
                return this.explorerBar;
            }
            set
            {
                if (this.explorerBar != value) {
                    if (value == null) {
                        this.isCurrentLayout = false;
                    }
                    this.explorerBar = value;
                    if (this.explorerBar != null) {
                        this.isCurrentLayout = true;
                    }
                }
            }
        }
        
        /// <summary>
        /// When the layout is in a collection, a new key that another entry already holds throws
        /// InvalidOperationException. A change only in letter case skips the check, because the
        /// collection would find this layout under its own key.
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
                if (this.key != value) {
                    if (this.parentCollection != null) {
                        if ((string.Compare(this.key, value, true) != 0)) {
                            if (this.parentCollection.Contains(value)) {
                                throw new System.InvalidOperationException(b.a("ᒽᓑᓎᓛᓎᒉᓒᓜᒉᓊᓕᓛᓎᓊᓍᓢᒉᓊᓗᓘᓝᓑᓎᓛᒉᓘᓋᓓᓎᓌᓝᒉᓒᓗᒉᓝᓑᓎᒉᓌᓘᓕᓕᓎᓌᓝᓒᓘᓗᒉᓠᓒᓝᓑᒉᓝᓑᓒᓜᒉᓔᓎᓢᒗ"));
                            }
                        }
                    }
                    this.key = value;
                }
            }
        }
        
        /// <summary>
        /// The string converter is for the designer. Serialize records the tag's type name for any
        /// tag that is not a string, so Deserialize can convert it back.
        /// </summary>
        [DefaultValue(null), TypeConverter("System.ComponentModel.StringConverter")]
        public object Tag
        {
            get
            {
                return this.tag;
            }
            set
            {
                this.tag = value;
            }
        }
        
        /// <summary>
        /// Holds the layout XML, either as a full layout or as an increment over the parent;
        /// StandAlone tells which.
        /// </summary>
        [DefaultValue(""), Browsable(false), Localizable(true)]
        public string LayoutString
        {
            get
            {
                return this.layoutString;
            }
            set
            {
                this.layoutString = value;
            }
        }
        
        /// <summary>
        /// When a control is reachable, the getter answers from the control's CurrentLayout and
        /// ignores the field. In a collection, setting false clears the control's current layout
        /// even when another layout was current. Outside a collection, only the field changes.
        /// </summary>
        [DefaultValue(false)]
        public bool IsCurrentLayout
        {
            get
            {
                if (this.GetExplorerBar() != null) {
                    if (this.GetExplorerBar().CurrentLayout == this) {
                        return true;
                    }
                    return false;
                }
                return this.isCurrentLayout;
            }
            set
            {
                if (this.parentCollection != null) {
                    if (value == true) {
                        this.parentCollection.GetExplorerBar().CurrentLayout = this;
                        return;
                    }
                    else {
                        this.parentCollection.GetExplorerBar().CurrentLayout = null;
                        return;
                    }
                }
                this.isCurrentLayout = value;
            }
        }
        
        /// <summary>
        /// A root returns itself rather than a copy; every other layout gets a new merged layout.
        /// For grandparent G, parent P and child C, C resolves P, P returns the merge of G and P,
        /// and that result is then merged with C.
        /// </summary>
        internal ExplorerBarLayout GetResolvedLayout()
        {
            ExplorerBarLayout resolvedParent;
            ExplorerBarLayout merged;
            JanusLayoutMerger merger;
            if (this.ParentLayout == null) {
                return this;
            }
            merger = new JanusLayoutMerger();
            resolvedParent = this.ParentLayout.GetResolvedLayout();
            merged = new ExplorerBarLayout();
            merger.MergeLayouts(merged, resolvedParent, this);
            return merged;
        }
        
        /// <summary>
        /// This link is what ParentLayout, GetExplorerBar and the IsCurrentLayout setter depend on.
        /// </summary>
        internal ExplorerBarLayoutCollection ParentCollection
        {
            get
            {
                return this.parentCollection;
            }
            set
            {
                this.parentCollection = value;
            }
        }
        
        /// <summary>
        /// Does nothing without a control. A root layout takes over the control's full layout
        /// string and references. A child instead stores only its differences from the resolved
        /// parent, so that it stays incremental. Both paths reset the dirty flag.
        /// </summary>
        public void Update()
        {
            if (this.explorerBar != null) {
                ExplorerBarLayout current;
                JanusLayoutMerger merger;
                ExplorerBarLayout controlLayout;
                if (this.ParentLayout == null) {
                    current = this.explorerBar.GetLayout();
                    // The reference collection object of the freshly built layout is assigned
                    // here, not copied item by item.
                    this.layoutReferences = current.LayoutReferences;
                    this.layoutString = current.layoutString;
                    this.isDirty = false;
                    return;
                }
                {
                    this.ParentLayout.GetResolvedLayout();
                    merger = new JanusLayoutMerger();
                    controlLayout = this.explorerBar.GetLayout();
                    // Writes into this layout the difference between the parent's resolved layout
                    // and the control's current layout.
                    merger.CreateIncrementalLayout(this, this.ParentLayout.GetResolvedLayout(), controlLayout);
                    this.isDirty = false;
                }
            }
        }
        
        /// <summary>
        /// Wraps the layout under the fixed root name and layout type and fills the stream. The
        /// writer is built with true here, while the XML overloads pass false and use ToString.
        /// </summary>
        public void Save(System.IO.Stream stream)
        {
            PropertyValue value;
            JanusLayoutWriter writer;
            value = new PropertyValue(b.a("ᒮᓡᓙᓕᓘᓛᓎᓛᒫᓊᓛᒵᓊᓢᓘᓞᓝ"), this);
            value.LayoutType = b.a("ᒳᓊᓗᓞᓜᒗᓀᓒᓗᓍᓘᓠᓜᒗᒮᓡᓙᓕᓘᓛᓎᓛᒫᓊᓛᒗᒮᓡᓙᓕᓘᓛᓎᓛᒫᓊᓛ");
            writer = new JanusLayoutWriter(value, true);
            writer.FillStream(stream);
        }
        
        /// <summary>
        /// WriteRaw inserts the text as it is, so the XmlWriter neither escapes nor checks it.
        /// </summary>
        public void Save(System.Xml.XmlWriter xmlWriter)
        {
            PropertyValue value;
            JanusLayoutWriter writer;
            value = new PropertyValue(b.a("ᒮᓡᓙᓕᓘᓛᓎᓛᒫᓊᓛᒵᓊᓢᓘᓞᓝ"), this);
            value.LayoutType = b.a("ᒳᓊᓗᓞᓜᒗᓀᓒᓗᓍᓘᓠᓜᒗᒮᓡᓙᓕᓘᓛᓎᓛᒫᓊᓛᒗᒮᓡᓙᓕᓘᓛᓎᓛᒫᓊᓛ");
            writer = new JanusLayoutWriter(value, false);
            xmlWriter.WriteRaw(writer.ToString());
        }
        
        /// <summary>
        /// Produces the same text that Save(XmlWriter) writes, and FromXMLString reads it back.
        /// </summary>
        public string GetXmlString()
        {
            PropertyValue value;
            JanusLayoutWriter writer;
            value = new PropertyValue(b.a("ᒮᓡᓙᓕᓘᓛᓎᓛᒫᓊᓛᒵᓊᓢᓘᓞᓝ"), this);
            value.LayoutType = b.a("ᒳᓊᓗᓞᓜᒗᓀᓒᓗᓍᓘᓠᓜᒗᒮᓡᓙᓕᓘᓛᓎᓛᒫᓊᓛᒗᒮᓡᓙᓕᓘᓛᓎᓛᒫᓊᓛ");
            writer = new JanusLayoutWriter(value, false);
            return writer.ToString();
        }
        
        /// <summary>
        /// Checks that the root entry exists before deserializing it by name into this instance,
        /// which fills the fields through the explicit Deserialize.
        /// </summary>
        private void LoadFromStream(System.IO.Stream stream)
        {
            JanusLayoutReader reader;
            PropertyValue value;
            reader = JanusLayoutReader.FromStream(stream);
            value = reader[b.a("ᒮᓡᓙᓕᓘᓛᓎᓛᒫᓊᓛᒵᓊᓢᓘᓞᓝ")];
            if (value == null) {
                throw new System.ArgumentException(b.a("ᒼᓝᓛᓎᓊᓖᒉᓏᓘᓛᓖᓊᓝᒉᓒᓜᒉᓗᓘᓝᒉᓛᓎᓌᓘᓐᓗᓒᓣᓊᓋᓕᓎ"));
            }
            reader.DeserializeObject(b.a("ᒮᓡᓙᓕᓘᓛᓎᓛᒫᓊᓛᒵᓊᓢᓘᓞᓝ"), this);
        }
        
        /// <summary>
        /// Copies the key, layout string, description and tag, and builds new reference entries
        /// with the same id and instance. The tag object and the instances are shared with the
        /// original. Children, the current flag, the dirty flag and the parent link are not copied,
        /// so the clone stands detached.
        /// </summary>
        public object Clone()
        {
            ExplorerBarLayout copy;
            IEnumerator enumerator;
            {
                copy = new ExplorerBarLayout();
                copy.key = this.key;
                copy.layoutString = this.layoutString;
                copy.description = this.description;
                copy.tag = this.tag;
                enumerator = this.layoutReferences.GetEnumerator();
                try {
                    while (enumerator.MoveNext()) {
                        JanusLayoutReference reference;
                        reference = ((JanusLayoutReference)(enumerator.Current));
                        copy.layoutReferences.Add(new JanusLayoutReference(reference.ReferenceId, reference.Instance));
                    }
                }
                finally {
                    IDisposable disposable = (enumerator as IDisposable);
                    if (!(disposable == null)) {
                        disposable.Dispose();
                    }
                }
                return copy;
            }
        }
        
        /// <summary>
        /// With includeChildren, the whole subtree is copied recursively, and each child copy is
        /// added to the new layout's ChildLayouts.
        /// </summary>
        public ExplorerBarLayout CloneLayout(bool includeChildren)
        {
            ExplorerBarLayout copy;
            IEnumerator enumerator;
            copy = ((ExplorerBarLayout)(this.Clone()));
            if (includeChildren) {
                enumerator = this.ChildLayouts.GetEnumerator();
                try {
                    while (enumerator.MoveNext()) {
                        ExplorerBarLayout child;
                        child = ((ExplorerBarLayout)(enumerator.Current));
                        copy.childLayouts.Add(child.CloneLayout(true));
                    }
                }
                finally {
                    IDisposable disposable = (enumerator as IDisposable);
                    if (!(disposable == null)) {
                        disposable.Dispose();
                    }
                }
            }
            return copy;
        }
        
        /// <summary>
        /// Always false without a control. Otherwise, unless the flag is already set, the control's
        /// layout is rebuilt and compared with this layout's resolved form.
        /// </summary>
        public bool IsDirty()
        {
            bool dirty;
            if (this.explorerBar != null) {
                if (this.isDirty) {
                    return true;
                }
                else {
                    ExplorerBarLayout controlLayout = this.explorerBar.GetLayout();
                    dirty = (controlLayout.HasSameLayout(this.GetResolvedLayout()) == false);
                    return dirty;
                }
            }
            else {
                return false;
            }
        }
        
        [DefaultValue(""), Description("Represents a string that can be used to store an informational description in the layout.")]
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
        /// Any layout reference on either side counts as different. For example, two identical
        /// strings still report a change when the control's layout carries one reference.
        /// </summary>
        private bool HasSameLayout(ExplorerBarLayout other)
        {
            if ((other.layoutString != this.layoutString)) {
                return false;
            }
            else {
                if ((other.LayoutReferences.Count > 0)) {
                    return false;
                }
                else {
                    if ((this.LayoutReferences.Count > 0)) {
                        return false;
                    }
                    return true;
                }
            }
        }
        
        /// <summary>
        /// The key serves as this object's identifier in the layout XML.
        /// </summary>
        string Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.Identifier
        {
            get
            {
                return this.key;
            }
        }
        
        /// <summary>
        /// Reports this object as a single object, not as a collection.
        /// </summary>
        bool Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.IsCollection
        {
            get
            {
                return false;
            }
        }
        
        // MethodImplementations
        void Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.Deserialize(Janus.Windows.Common.Layouts.JanusLayoutReader reader)
        {
            // Each value is read with a default, so a missing entry resets its field: the key to
            // its default and the current flag to false. The references are cleared first so that
            // old entries do not remain.
            this.key = ((string)(Janus.Windows.Common.Layouts.JanusLayoutReader.GetPropertyValue(reader, b.a("ᒴᓎᓢ"), typeof(string), b.a(""))));
            this.layoutReferences.Clear();
            reader.DeserializeObject(b.a("ᒵᓊᓢᓘᓞᓝᒻᓎᓏᓎᓛᓎᓗᓌᓎᓜ"), this.layoutReferences);
            this.isCurrentLayout = ((bool)(Janus.Windows.Common.Layouts.JanusLayoutReader.GetPropertyValue(reader, b.a("ᒲᓜᒬᓞᓛᓛᓎᓗᓝᒵᓊᓢᓘᓞᓝ"), typeof(bool), false)));
            this.description = ((string)(Janus.Windows.Common.Layouts.JanusLayoutReader.GetPropertyValue(reader, b.a("ᒭᓎᓜᓌᓛᓒᓙᓝᓒᓘᓗ"), typeof(string), b.a(""))));
            reader.DeserializeObject(b.a("ᒬᓑᓒᓕᓍᒵᓊᓢᓘᓞᓝᓜ"), this.childLayouts);
            {
                string tagText;
                // With no saved type name, the tag stays a string. When the type cannot be used or
                // the conversion throws, the raw text is kept.
                tagText = ((string)(Janus.Windows.Common.Layouts.JanusLayoutReader.GetPropertyValue(reader, b.a("ᒽᓊᓐ"), typeof(string), null)));
                if (tagText != null) {
                    {
                        string tagTypeName;
                        tagTypeName = ((string)(Janus.Windows.Common.Layouts.JanusLayoutReader.GetPropertyValue(reader, b.a("ᒽᓊᓐᒽᓢᓙᓎᒷᓊᓖᓎ"), typeof(string), null)));
                        if (tagTypeName == null) {
                            this.tag = tagText;
                        }
                        else {
                            try {
                                this.tag = Janus.Windows.Common.Layouts.PropertyValue.ConvertValue(tagText, System.Type.GetType(tagTypeName));
                            }
                            catch {
                                this.tag = tagText;
                            }
                        }
                    }
                }
            }
            // The layout string is read as RawXML so that nested layout markup comes back as XML
            // text.
            this.layoutString = ((RawXML)(Janus.Windows.Common.Layouts.JanusLayoutReader.GetPropertyValue(reader, b.a("ᒵᓊᓢᓘᓞᓝᒼᓝᓛᓒᓗᓐ"), typeof(RawXML), new RawXML(b.a(""))))).XML;
        }
        
        void Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.Serialize(Janus.Windows.Common.Layouts.JanusLayoutWriter writer)
        {
            // Writes only values that differ from their defaults, and Deserialize's defaults
            // restore the rest. The current flag comes from the field, not from the property, and
            // is written only when it is true.
            if (this.key != b.a("")) {
                writer.AddValue(b.a("ᒴᓎᓢ"), this.key);
            }
            if (this.layoutReferences.Count > 0) {
                writer.AddValue(b.a("ᒵᓊᓢᓘᓞᓝᒻᓎᓏᓎᓛᓎᓗᓌᓎᓜ"), this.layoutReferences);
            }
            if (this.description != b.a("")) {
                writer.AddValue(b.a("ᒭᓎᓜᓌᓛᓒᓙᓝᓒᓘᓗ"), this.description);
            }
            if (this.layoutString != b.a("")) {
                writer.AddValue(b.a("ᒵᓊᓢᓘᓞᓝᒼᓝᓛᓒᓗᓐ"), new Janus.Windows.Common.Layouts.RawXML(this.layoutString));
            }
            if (this.isCurrentLayout) {
                writer.AddValue(b.a("ᒲᓜᒬᓞᓛᓛᓎᓗᓝᒵᓊᓢᓘᓞᓝ"), this.isCurrentLayout);
            }
            if (this.tag != null) {
                // The type name is added only for tags that are not strings; Deserialize converts
                // the tag back with it.
                if (!(this.tag is System.String)) {
                    writer.AddValue(b.a("ᒽᓊᓐᒽᓢᓙᓎᒷᓊᓖᓎ"), this.tag.GetType().FullName);
                }
                writer.AddValue(b.a("ᒽᓊᓐ"), this.tag);
            }
            if (this.childLayouts.Count > 0) {
                writer.AddValue(b.a("ᒬᓑᓒᓕᓍᒵᓊᓢᓘᓞᓝᓜ"), this.childLayouts);
            }
        }
        
        /// <summary>
        /// Content serialization lets the designer write the children into the child collection
        /// instead of replacing it.
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public ExplorerBarLayoutCollection ChildLayouts
        {
            get
            {
                return this.childLayouts;
            }
        }
        
        /// <summary>
        /// A root layout is left unchanged. A child with an empty or full layout string is
        /// rewritten in place as an increment over its resolved parent, with this layout serving as
        /// both the target and the source.
        /// </summary>
        internal void EnsureIncrementalLayout()
        {
            JanusLayoutMerger merger;
            if (this.ParentLayout != null) {
                if (this.layoutString == b.a("") || !JanusLayoutMerger.IsIncrementalLayout(this.layoutString)) {
                    merger = new JanusLayoutMerger();
                    merger.CreateIncrementalLayout(this, this.ParentLayout.GetResolvedLayout(), this);
                }
            }
        }
        
        /// <summary>
        /// Depth-first search that checks this layout before its children and reads only the field;
        /// it returns the first flagged layout or null.
        /// </summary>
        internal ExplorerBarLayout FindCurrentLayout()
        {
            if (this.isCurrentLayout) {
                return this;
            }
            else {
                IEnumerator enumerator;
                enumerator = this.ChildLayouts.GetEnumerator();
                try {
                    while (enumerator.MoveNext()) {
                        ExplorerBarLayout child;
                        child = ((ExplorerBarLayout)(enumerator.Current));
                        ExplorerBarLayout found;
                        found = child.FindCurrentLayout();
                        if (found != null) {
                            return found;
                        }
                    }
                }
                finally {
                    IDisposable disposable = (enumerator as IDisposable);
                    if (!(disposable == null)) {
                        disposable.Dispose();
                    }
                }
                return null;
            }
        }
        
        /// <summary>
        /// A full layout is always resolvable. An incremental one needs a parent chain that ends in
        /// a full layout, so an incremental child under an incremental root gives false.
        /// </summary>
        internal bool IsResolvable
        {
            get
            {
                if (JanusLayoutMerger.IsIncrementalLayout(this.layoutString)) {
                    if (this.ParentLayout == null) {
                        return false;
                    }
                    return this.ParentLayout.IsResolvable;
                }
                return true;
            }
        }
        
        /// <summary>
        /// An empty layout string counts as stand-alone.
        /// </summary>
        [Browsable(false)]
        public bool StandAlone
        {
            get
            {
                if (this.layoutString != b.a("")) {
                    if (JanusLayoutMerger.IsIncrementalLayout(this.layoutString)) {
                        return false;
                    }
                }
                return true;
            }
        }
        
        /// <summary>
        /// A stand-alone layout is cloned without its children. Otherwise the resolved merge
        /// receives this layout's key, tag and description, and is not marked as current.
        /// </summary>
        public ExplorerBarLayout ConvertToStandAlone()
        {
            ExplorerBarLayout standAlone;
            if (this.StandAlone) {
                return this.CloneLayout(false);
            }
            else {
                standAlone = this.GetResolvedLayout();
                standAlone.isCurrentLayout = false;
                standAlone.key = this.key;
                standAlone.tag = this.tag;
                standAlone.description = this.description;
                return standAlone;
            }
        }
        
        /// <summary>
        /// Content serialization lets the designer write the references into the existing
        /// collection.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content), Browsable(false), EditorBrowsable(EditorBrowsableState.Advanced)]
        public JanusLayoutReferenceCollection LayoutReferences
        {
            get
            {
                return this.layoutReferences;
            }
        }
        
        /// <summary>
        /// Layouts take no data binding: this method and the DataMember and DataSource setters
        /// throw NotSupportedException, and the getters return fixed values.
        /// </summary>
        void Janus.Windows.Common.IJanusLayout.SetDataBinding(object dataSource, string dataMember)
        {
            throw new System.NotSupportedException();
        }
        
        /// <summary>
        /// Uses the public Clone, so the child layouts are not included.
        /// </summary>
        Janus.Windows.Common.IJanusLayout Janus.Windows.Common.IJanusLayout.Clone()
        {
            return (Janus.Windows.Common.IJanusLayout)this.Clone();
        }
        
        // Properties
        Janus.Windows.Common.IJanusControl Janus.Windows.Common.IJanusLayout.Owner
        {
            // Goes through GetExplorerBar, so a layout outside any collection reports no owner
            // even when OwnerExplorerBar is set.
            get
            {
                return this.GetExplorerBar();
            }
        }
        
        string Janus.Windows.Common.IJanusLayout.DataMember
        {
            get
            {
                return b.a("");
            }
            set
            {
                throw new System.NotSupportedException();
            }
        }
        
        object Janus.Windows.Common.IJanusLayout.DataSource
        {
            get
            {
                return null;
            }
            set
            {
                throw new System.NotSupportedException();
            }
        }
    }
}
