using System.IO;
using System.Text;
using System.Xml;
using System.Collections;
using System.Globalization;

namespace Janus.Windows.Common.Layouts
{
    /// <summary>
	/// Provides the capabilities for storing all values on the serialized object in a format that is readable by the JanusLayoutReader object.
	/// </summary>
	/// <example>
	/// The following example illustrates how the JanusLayoutWriter writes the layout information of the GridEX.
	/// 
	/// <code>
	/// JanusLayoutWriter writer = new JanusLayoutWriter();
	/// 
	/// // Add the layout-properties privateobject
	/// writer.AddValue ("Keys", privateobject);
	/// 
	/// // Create an instance of a resulting layout object
	/// IJanusLayout result = gridEx.Layouts.Add();
	/// 
	/// JanusLayoutWriter.StoreInLayout("Root",writer,result)
	/// 
	/// // Copy the calculated layout string to the GridEx
	/// gridEx.SourceLayout = result;
	/// 
	///  </code>
	/// </example>
    public class JanusLayoutWriter
	{
        ArrayList _Values;
        bool _IsRootLayout = false;

        public JanusLayoutWriter(PropertyValue root, bool isRoot)
        {
            _IsRootLayout = isRoot;
            _Values = new ArrayList();
            AddValue(root);
        }

        public JanusLayoutWriter()
        {
            _IsRootLayout = false;
            _Values = new ArrayList();
        }
        /// <summary>
        /// Adds a value pair to the list.
        /// </summary>
        /// <param name="propertyName">The name of the layout parameter to be stored.</param>
        /// <param name="value">The object to add to the list.</param>
		public void AddValue(string propertyName, object value)
		{
			_Values.Add(new PropertyValue(propertyName, value));
		}
        /// <summary>
		/// Provides the capabilities for storing all values on the serialized object in a format which is readable from the  JanusLayoutReader object. 
		/// </summary>
		/// <param name="propertyValue">An instance of PropertyValue containing the information to be xml serialized.</param>
		public void AddValue(PropertyValue propertyValue)
		{
			_Values.Add(propertyValue);
		}

		/// <summary>
		/// Stores the property values to a stream.
		/// </summary>
		/// <param name="stream">The stream used for the Xml serialization.</param>
		public void FillStream(Stream stream)
		{
			XmlTextWriter xmlWriter = new XmlTextWriter(stream, Encoding.UTF8);
			// Setup the XmlTextWriter to indent the Xml document
			xmlWriter.Indentation = 4;
			xmlWriter.Formatting = Formatting.Indented;
			WriteXml(xmlWriter, null);
			// Flush the underlying xml writer
			xmlWriter.Flush();
			stream.Flush();
		}

		/// <summary>
		/// Stores the name and the a JanusLayoutWriter's writtable value in a specific layout.
		/// </summary>
		/// <param name="rootName">The table name for storing the parameter name and value.</param>
		/// <param name="janusWriter">An instance of a JanusLayoutWriter object.</param>
		/// <param name="layout">The layout to store in.</param>
		public static void StoreInLayout(string rootName, JanusLayoutWriter janusWriter, IJanusLayout layout)
		{
			// Store the layout references in the outer layout
			StringWriter writer = new StringWriter(CultureInfo.InvariantCulture);
			XmlTextWriter xmlWriter = new XmlTextWriter(writer);
			
			// The properties are written first into a fragment, which is then wrapped as raw XML
			// under rootName by a second writer.
			janusWriter.WriteXml(xmlWriter, layout);
			
			JanusLayoutWriter newWriter = new JanusLayoutWriter();
			newWriter.AddValue(rootName, new RawXML(writer.ToString()));
			
			xmlWriter.Close();
			
			// Create a string in memory to hold the xml
			writer = new StringWriter(CultureInfo.InvariantCulture);
			xmlWriter = new XmlTextWriter(writer);
	
			newWriter.WriteXml(xmlWriter, null);

			layout.LayoutString = writer.ToString();

			// Set the indivudual layout tags it necessary
			StoreLayoutReferences(layout);

			// Clean-up the xmlWriter
			xmlWriter.Close();
		}

		// This is called for after writing the layoutstring in order to store any layout
		// reference objects
		static void StoreLayoutReferences(IJanusLayout layout)
		{
			// Parsing and rewriting the string is skipped when there are no references.
			if (layout.LayoutReferences.Count > 0)
			{
                XmlDocument document = new XmlDocument();
                document.LoadXml(layout.LayoutString);
				StoreLayoutReferences(layout.LayoutReferences, document.ChildNodes);
				layout.LayoutString = document.InnerXml;					
			}
		}

        static void StoreLayoutReferences(JanusLayoutReferenceCollection references, XmlNodeList nodeList)
		{
			XmlNode attrNode;
			foreach (XmlNode node in nodeList)
			{
				attrNode = null;
				if (node.Attributes != null)
				{
                    attrNode = node.Attributes.GetNamedItem("RefId");
				}
				if (attrNode != null)
				{
					// A node with RefId has its value replaced with its path, and the reference is
					// renamed to match, so both stay in step; such nodes are not searched deeper.
					JanusLayoutReference reference = references[attrNode.Value];
					if (reference != null)
					{
						attrNode.Value = GetNodeKey(node);
                        reference.ReferenceId = attrNode.Value;
					}
				}
				else //Recurse into subnodes
				{
					StoreLayoutReferences(references, node.ChildNodes);
				}
			}
		}

        /// <summary>
        /// Builds the element path from the document's top, e.g. "Root/Columns/Col1".
        /// </summary>
        static string GetNodeKey(XmlNode node)
		{
			if (node.ParentNode == null || node.ParentNode.NodeType == XmlNodeType.Document)
			{
				return node.Name;
			}
			return GetNodeKey(node.ParentNode) + "/" + node.Name;
		}
		
		/// <summary>
		/// Returns a string value containing the xml written with all the properties provides throughthe AddValue methods.
		/// </summary>
		/// <returns>The string containing the xml of the writer.</returns>
		public override string ToString()
		{
			// Creates a byte stream in memory
			MemoryStream memoryStream = new MemoryStream();

			// Associate the xml document to a memory stream
			XmlTextWriter textWriter = new XmlTextWriter(memoryStream, Encoding.UTF8);

			// Write the xml data in to the array
			this.WriteXml(textWriter, null);

			// memoryStream.Flush alone; WriteXml has already flushed the XmlTextWriter, without
			// which the stream would be empty. The UTF-8 preamble written at the start is decoded
			// away by StreamReader.
			memoryStream.Flush();

			// Reset the first position into the streem in order to read it
			memoryStream.Position = 0;
			
			// Associate a reader to read back
			StreamReader reader = new StreamReader(memoryStream);
			string content = reader.ReadToEnd();
			memoryStream.Close();
			reader.Close();
			return content;
		}


		internal  void WriteXml(XmlWriter writer, IJanusLayout currentLayout)
		{
			// Write the xml properties in to the stream
			if (_IsRootLayout)
			{
				// Only a root writer emits the XML declaration; nested writers produce fragments
				// that can be embedded.
				writer.WriteStartDocument();
			}
			foreach (PropertyValue prop in _Values)
			{
				prop.Serialize(writer, currentLayout);
			}
			if (_IsRootLayout)
			{
				writer.WriteEndDocument();
			}
			writer.Flush();
		}
    }
}
