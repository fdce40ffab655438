using System;
using System.Collections;
using System.IO;
using System.Xml;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.Common.Layouts
{
    /// <summary>
	/// Defines a reader that provides all the properties stored in a layout.
	/// </summary>
	/// <example>
	/// This example shows how to load a layout from a string and how to merge to layouts.
	/// <code>
	/// 	//Set the layout to a grid reading its structure
	/// 	gridEx.SourceLayoutString=oldLayout;
	/// 	//Load the children layout
	/// 	gridEx.Layouts.Add(new childLayout);
	/// 	//Create a new layout where to merge the children with the base one
	/// 	IJanusLayout completeLayout = gridEx.Layouts.Add();
	/// 	JanusLayoutMerger merger = new JanusLayoutMerger();
	/// 	//Merge the child layout with the base one
	/// 	merger.MergeLayouts(completeLayout,grdMessages.Layouts["BaseLayout"],grdMessages.Layouts["ChildLayout"]);
	/// 	//Set the grid to the new layout
	/// 	grdMessages.SourceLayoutString=completeLayout.LayoutString;
	/// 	//Load the references
	/// 	grdMessages.ColumnSetIndex=1;
	/// 	grdMessages.GroupMode=grdMessages.Layouts[1].GroupMode;
	/// 	grdMessages.Filters.Clear();
	/// 	grdMessages.Filters.Add(grdMessages.Layouts[1].Filters);	
	/// </code>
	/// </example>
    public class JanusLayoutReader
	{ 
		/// <summary>
		/// Creates a JanusLayoutReader instance from a JanusLayout instance.
		/// </summary>
		/// <param name="layout">An instance of JanusLayout used to create the reader object.</param>
		/// <returns>The reader instance.</returns>

		public static JanusLayoutReader FromLayout(IJanusLayout layout)
		{
			JanusLayoutReader reader = new JanusLayoutReader();
			reader.currentLayout = layout;
			reader.LoadReader(layout.LayoutString);
			return reader;
		}

		/// <summary>
		/// Creates a JanusLayoutReader instance from an XML stream.
		/// </summary>
		/// <param name="stream">The XML stream to read.</param>
		/// <returns>The instance of a reader.</returns>

		public static JanusLayoutReader FromStream(Stream stream)
		{
			JanusLayoutReader reader = new JanusLayoutReader();
			reader.LoadReader(stream);
			return reader;
		}

		/// <summary>
		/// Creates a JanusLayoutReader instance from an XML string.
		/// </summary>
		/// <param name="xmlString">The XML string that should be parsed.</param>
		/// <returns>The instance of a reader.</returns>
		public static JanusLayoutReader FromString(string xmlString)
		{
			JanusLayoutReader reader = new JanusLayoutReader();
			reader.LoadReader(xmlString);
			return reader;
		}

		/// <summary>
		/// Creates a JanusLayoutReader instance from an XmlNode object.
		/// </summary>
		/// <param name="parentNode">The XmlNode object for the parsing.</param>
		/// <param name="currentlayout">The layout the properties are read for.</param>
		/// <returns>The instance of the reader.</returns>
        internal static JanusLayoutReader FromParentNode(XmlNode parentNode, IJanusLayout currentlayout)
		{
			JanusLayoutReader reader = new JanusLayoutReader();
			reader.currentLayout = currentlayout;
			reader.LoadFromNodeList(parentNode.ChildNodes);
			return reader;
		}

        /// <summary>
        /// Unlike the internal overload, the reader has no current layout, so property values are
        /// read with a null layout.
        /// </summary>
        public static JanusLayoutReader FromParentNode(XmlNode parentNode)
        {
            JanusLayoutReader reader = new JanusLayoutReader();
            reader.LoadFromNodeList(parentNode.ChildNodes);
            return reader;
        }

        ArrayList _Properties;
        IJanusLayout currentLayout;

        public JanusLayoutReader()
        {
            _Properties = new ArrayList();
        }

        public int Count
        {
            get { return _Properties.Count; }
        }

        /// <summary>
        /// Any exception while looking up or converting is swallowed and the default returned, as
        /// is a null result for a value type, so a missing int property gives defaultValue rather
        /// than null.
        /// </summary>
        public static object GetPropertyValue(JanusLayoutReader reader, string propertyName, Type destinationType, object defaultValue)
        {
            try
            {
                PropertyValue value = reader[propertyName];
                if (value != null)
                {
                    object aux = value.GetValue(destinationType);
                    if (aux == null && destinationType.IsValueType)
                        return defaultValue;
                    else
                        return aux;
                }
                else
                    return defaultValue;
            }
            catch
            {
                return defaultValue;
            }
        }

        void LoadReader(Stream stream)
		{
			XmlDocument document = new XmlDocument();
			document.Load(stream);
			// Only element nodes become properties; the XML declaration and comments in the
			// document's top level are skipped.
			LoadFromNodeList(document.ChildNodes);
		}

		void LoadReader(string xmlString)
		{
			XmlDocument document = new XmlDocument();
			document.LoadXml(xmlString);
			LoadFromNodeList(document.ChildNodes);
		}

		void LoadFromNodeList(XmlNodeList list)
		{
			foreach (XmlNode node in list)
			{
				if (node.NodeType == XmlNodeType.Element)
				{
					PropertyValue prop = PropertyValue.FromXmlNode(node,currentLayout);
					_Properties.Add(prop);
				}
			}
		}

		public bool DeserializeObject(string propertyName, object targetInstance)
		{
			PropertyValue pval = this[propertyName];
			if (pval != null)
			{
				pval.DeserializeObject(targetInstance);
				return true;
			}
			return false;
		}

		public object GetValue(string name, Type destinationType)
		{
			// Throws NullReferenceException when no property has that name, unlike
			// GetPropertyValue.
			return this[name].GetValue(destinationType);
		}
		
		public PropertyValue this[int index]
		{
			get{ return (PropertyValue)_Properties[index]; }
		}

		public PropertyValue this[string propertyName]
		{
			get
			{
				foreach (PropertyValue p in _Properties)
				{
					// Property names are matched case-insensitively, character by character (a
					// culture comparison takes hidden names, whose characters carry no weight in
					// it under Mono, all for equal); the first match wins when names repeat.
					if (String.Compare(p.Name, propertyName, StringComparison.OrdinalIgnoreCase) == 0)
					{
						return p;
					}
				}
				return null;
			}
		}
	}
}
