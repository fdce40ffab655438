using System;
using System.Xml;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.Common.Layouts
{	
    /// <summary>
    /// Represents a layout merger: the merger determines the logic for merging a child layout with the contents of a parent layout.
    /// </summary>
	/// <example>
	/// This example illustrates how to read the layouts of a GridEx and how to merge and incremental layout with a base layout to
	/// create a complete layout.
    /// <code>using System;
    /// using System.IO;
    /// using Janus.Windows.Common.Layouts;
    /// 
    /// //the identifier of the base layout
    /// JanusLayoutReference baseReference = new JanusLayoutReference("BaseLayout" gridEx);
    /// 
    /// //the identifier of the incremental layout
    /// JanusLayoutReference incrementalReference = new JanusLayoutReference("IncrementalLayout1", gridEx);
    /// 
    /// JanusLayoutReference completeReference = new JanusLayoutReference("CompleteLayout1", gridEx);
    /// 
    /// //we set the base layout. We need an identifier so we can pass it to a merger 
    /// this.gridEx.SourceLayout = GridEXLayout.FromSchemaString(baseLayoutString, gridEx, baseReference);
    /// 
    /// //we load the incremental layout. An incremental layout is indicated by an istc="true" entry in the root node.
    /// //in older version the application developer could store simple incremental layouts without any root node indicating,
    /// //but this is not recommended anymore.
    /// //to generate a correct incremental layout, please refer to the help section on how to do this
    /// this.gridEx.Layouts.Add(GridEXLayout.FromSchemaString(incrementalLayoutString, gridEx, incrementalReference));
    /// 
    /// //we need a resulting layout, here we define on that we'll call CompleteLayout1
    /// IJanusLayout completeLayout = this.gridEx.Layouts.Add("CompleteLayout1");
    /// 
    /// JanusLayoutMerger merger = new JanusLayoutMerger();
    /// 
    /// //merge the incremental layout with the base layout
    /// merger.MergeLayouts(completeLayout, this.gridEx.Layouts[baseReference.ReferenceId], this.gridEx.Layouts[incrementalReference.ReferenceId]);
    /// 
    /// //we could have defined all parameters directly in the GridEX control without configuring further:
    /// //for instance, we could have define the GroupMode, Filters, etc. to properties inside the GridEx, but
    /// //for this example we do this as well:
    /// 
    /// gridEx.GroupMode = gridEx.Layouts[completeReference.ReferenceId].GroupMode;
    /// gridEx.Filters.Clear();
    /// gridEx.Filters.Add(gridEx.Layouts[completeReference.ReferenceId].Filters);
    ///  </code>
	/// </example>
    public class JanusLayoutMerger
	{
		/// <summary>
		/// Merges the contents of a parent layout with a child layout.
		/// </summary>
        /// <param name="childLayout">the layout holding the changes that need to be incorporated</param>
        /// <param name="parentLayout">the base layout that needs to be used as the basis for the changes</param>
        /// <param name="mergedLayout">the 'result' layout - this is the layout accepted as input for the layout reading functions - JanusLayoutReader.</param>
        public void MergeLayouts(IJanusLayout mergedLayout, IJanusLayout parentLayout, IJanusLayout childLayout)
		{
            // Merge the layout strings
			mergedLayout.LayoutString = MergeLayoutStrings(parentLayout.LayoutString, childLayout.LayoutString);

			// Merge the layout references
			JanusLayoutReferenceCollection layoutReferences = new JanusLayoutReferenceCollection ();
			// References from the child layout go in first, so on a matching ReferenceId the
			// child's instance wins and the parent's entry is skipped below.
			foreach (JanusLayoutReference reference in childLayout.LayoutReferences)
			{
				// Each entry is copied into a new JanusLayoutReference, so a later rename of the
				// merged reference's ReferenceId leaves the source layouts untouched.
				layoutReferences.Add (new JanusLayoutReference (reference.ReferenceId, reference.Instance));
			}
			foreach (JanusLayoutReference reference in parentLayout.LayoutReferences)
			{
				// Contains compares ReferenceId case-insensitively, so "Ref1" and "REF1" count as
				// the same reference.
				if (! layoutReferences.Contains (reference.ReferenceId))
				{
					layoutReferences.Add (new JanusLayoutReference (reference.ReferenceId, reference.Instance));
				}
			}
			// The merged layout's references are replaced, not extended; anything it held before
			// the merge is dropped.
			mergedLayout.LayoutReferences.Clear ();
			foreach (JanusLayoutReference reference in layoutReferences)
			{
				mergedLayout.LayoutReferences.Add (reference);
			}
		}
		
		bool IsNullOrEmpty (string val)
		{
			if ((val == null) || (val.Length == 0))
			{
				return true;
			}
			return false;
		}

		/// <summary>
		/// A null or empty side returns the other string unchanged, so merging never parses XML
		/// when one side is blank.
		/// </summary>
		string MergeLayoutStrings(string parentLayout, string childLayout)
		{
			if (IsNullOrEmpty(parentLayout))
			{
				return childLayout;
			}
			if (IsNullOrEmpty(childLayout))
			{
				return parentLayout;
			}
			XmlDocument layoutDocument = new XmlDocument ();
			layoutDocument.LoadXml (parentLayout);
			XmlDocument incrementalLayout = new XmlDocument ();
			incrementalLayout.LoadXml (childLayout);
			XmlNode newNode = MergeXmlNodes(layoutDocument, incrementalLayout);
			string mergedLayout = newNode.OuterXml;
			return mergedLayout;
		}

		internal XmlNode MergeXmlNodes (XmlDocument parentLayoutDocument, XmlDocument childLayoutDocument)
		{
			// Only the root names must match; a parent root "GridEX" with a child root "Other"
			// throws instead of producing a mixed document.
			if (parentLayoutDocument.DocumentElement.Name != childLayoutDocument.DocumentElement.Name)
			{
				throw new InvalidOperationException ("The Root Element of the Layout (mergedLayout) differs from the layout being merged into (incrementalLayout)");
			}
            //from both documents take the root node and merge them
			XmlNode newNode = MergeXmlNodes(parentLayoutDocument.DocumentElement, childLayoutDocument.DocumentElement, null, false, false);
			return newNode;
		}
		
		/// <summary>
		/// Builds a shallow copy of one node, then fills its children. useTheirs picks whose
		/// attributes the copy carries: the child's when merging a matched pair, the parent's at
		/// the root. cloneOnlyRoot skips the pass that keeps parent-only children.
		/// </summary>
		XmlNode MergeXmlNodes (XmlNode parentNode, XmlNode childNode, XmlDocument parentDocument, bool cloneOnlyRoot, bool useTheirs)
		{
			XmlNode newParentNode = null;

			if (parentDocument != null)
			{
				if (useTheirs)
				{
                    //copy the new parentNode from the childNode
					newParentNode = parentDocument.ImportNode (childNode, false);
				}
				else
				{
                    //copy the new parentNode from the parentNode
					newParentNode = parentDocument.ImportNode (parentNode, false);
				}
			}
			else
			{
				// With no target document the copy is a shallow clone in the source node's own
				// document; deeper levels import into that document so all results share one
				// owner.
				if (useTheirs)
				{
					newParentNode = childNode.CloneNode(false);
				}
				else
				{
					newParentNode = parentNode.CloneNode(false);
				}
			}
			//iterate over all Childnodes of the parent, append them if they are not present in the incremental Layout.
			//If they are present, they might get merged further down by the general loop together with the missing nodes
			if (!cloneOnlyRoot)
			{
				// Parent children with no counterpart in the increment are kept as deep copies;
				// matched ones are handled by the next loop, so each child appears once.
				foreach (XmlNode parentChildNode in parentNode.ChildNodes)
				{
                    string key = GetAttributeValue (parentChildNode, INCKEY);
					XmlNode incrementalnode = GetNamedNode (childNode, parentChildNode.Name, key);
					if (incrementalnode == null)
					{
						newParentNode.AppendChild (newParentNode.OwnerDocument.ImportNode (parentChildNode, true));
					}
				}
			}
			//foreach node in the increment, check if we need to merge it with the column definition in the orig
			//one, or if we can simply add it.
			foreach (XmlNode incrementalChild in childNode.ChildNodes)
			{
				// A child with a key is matched by key, one without by element name; see
				// GetNamedNode.
				string key = GetAttributeValue(incrementalChild, INCKEY);
				// Is the node in the increment matching a node in the layout?
				XmlNode parentCollectionChild = GetNamedNode(parentNode, incrementalChild.Name, key);
				// There was no matching node in the parent, we simply clone the incrementalnode into the result
				if (parentCollectionChild == null)
				{
					XmlNode newChild = newParentNode.OwnerDocument.ImportNode(incrementalChild, true);
					// Nodes present only in the increment are copied whole, with any "act"
					// attribute they carry.
					newParentNode.AppendChild(newChild);
				}
				else if (GetAttributeValue(incrementalChild, ACTION) != "true")
				{
					// The node was found and is not marked as deleted, we merge it with the matching node
					XmlNode mergedChildNode = MergeXmlNodes(parentCollectionChild, incrementalChild, newParentNode.OwnerDocument, false, true);
					// A matched increment node marked act="true" is left out entirely, which
					// deletes the parent's node from the result.
					newParentNode.AppendChild(mergedChildNode);
				}
			} // foreach
			return newParentNode;
		}

        /// <summary>
        /// Attribute names used in the layout XML: istc marks an incremental root, key identifies
        /// collection members, act="true" marks a deleted node, col="true" marks a collection.
        /// </summary>
        private const string INCSTAT = "istc";
        private const string INCKEY = "key";
        private const string ACTION = "act";
        private const string COLLECTION = "col";

		public static bool IsIncrementalLayout(string layoutString)
        {
			// An empty string is not incremental; a null string throws here, and text that is not
			// XML throws from LoadXml.
			if (layoutString.Length == 0) return false;
			XmlDocument reader = new XmlDocument();
			reader.LoadXml(layoutString);
			string incremental = GetAttributeValue(reader.DocumentElement, INCSTAT);
			if (incremental == "true")
				return true;
			else
				return false;
		}
		
        /// <summary>
		/// Takes two layout strings and creates the incremental changes between the two.
		/// </summary>
		/// <example>
		/// This example illustrates how to read the layouts of a GridEX and how to convert a set of layouts into an-incremental
		/// layout that can be put back into the GridEX, optimizing the layout strings for the smallest overhead.
		/// <code>
		///  IJanusLayout newLayout = gridEx.Layouts.Add();
		///  JanusLayoutMerger merger = new JanusLayoutMerger();
		///  merger.CreateIncrementalLayout(newLayout, gridEx.Layouts["MyLayout1"], gridEx.Layouts["CompleteLayout2"]);
		/// </code>
		/// </example>
		/// <param name="newLayout">A JanusLayout to store the difference</param>
		/// <param name="parentLayout">A JanusLayout containing the basic layout</param>
		/// <param name="childLayout">A JanusLayout containing a full layout for the same purpose</param>
		public void CreateIncrementalLayout (IJanusLayout newLayout, IJanusLayout parentLayout, IJanusLayout childLayout)
		{
			// The change-only layout string is the difference from parent to child; an empty
			// parent yields the child string as is.
			newLayout.LayoutString = CreateIncrementalLayoutString (parentLayout.LayoutString, childLayout.LayoutString);
			
            //We also need to compare layoutreferences:
			//Copy list of LayoutReferences from childLayout to a new collection:
			JanusLayoutReferenceCollection colRef = new JanusLayoutReferenceCollection ();
			foreach (JanusLayoutReference reference in childLayout.LayoutReferences)
			{
				colRef.Add (new JanusLayoutReference (reference.ReferenceId, reference.Instance));
			}
			
            //Go through layoutreferences in parent, compare the serialized Objects to whats in the reference object on the child
            //If they are the same, remove the entry in the list of changes
			foreach (JanusLayoutReference reference in parentLayout.LayoutReferences)
			{
				// A reference present in both layouts is dropped from the change list when both
				// serialize to the same XML, so only new or changed references remain.
				if (colRef.Contains (reference.ReferenceId))
				{
					JanusLayoutWriter info = new JanusLayoutWriter ();
					info.AddValue ("Instance", reference);
					string parentInstance = info.ToString ();
					info = new JanusLayoutWriter ();
					info.AddValue ("Instance", colRef[reference.ReferenceId]);
					string newInstance = info.ToString ();
					if (parentInstance == newInstance)
					{
						colRef.Remove (reference.ReferenceId);
					}
				}
			}
			//Add missing/changed LayoutReferences to the new distance layout
			newLayout.LayoutReferences.Clear ();
			foreach (JanusLayoutReference reference in colRef)
			{
				newLayout.LayoutReferences.Add (reference);
			}
		}

        string CreateIncrementalLayoutString(string parentLayout, string childLayout)
		{
			// An empty parent means everything is new, so the full child string becomes the
			// increment, without an istc mark.
			if (parentLayout.Length == 0) return childLayout;
            //Read the layouts into seperate documents
			XmlDocument layoutDocument = new XmlDocument ();
			layoutDocument.LoadXml (parentLayout);
			XmlNode newNode = null;
            //if second layout is empty, take the first doc and clone only its root node, but no childnodes
			if (childLayout.Length == 0)
			{
				// An empty child gives a bare copy of the parent root with no children; no istc
				// attribute is added on this path.
				newNode = layoutDocument.DocumentElement.CloneNode (false);
			}
			else
			{
				XmlDocument incrementalLayoutDocument = new XmlDocument ();
				incrementalLayoutDocument.LoadXml (childLayout);
				newNode = CreateIXmlNode (layoutDocument, incrementalLayoutDocument);
			}
			string changedLayout = newNode.OuterXml;
			return changedLayout;
		}
		
        XmlNode CreateIXmlNode (XmlDocument parentLayoutDocument, XmlDocument childLayoutDocument)
		{
			if (parentLayoutDocument.DocumentElement.Name != childLayoutDocument.DocumentElement.Name)
			{
				throw new InvalidOperationException ("The Root Element of the parentLayout (parentLayoutDocument) differs from the parentLayout being created from (childLayoutDocument)");
			}
			
			XmlNode newNode = null;
            //this document and child one are not the same, calculate the new node using the parent document
			if (!AreNodesEqual(parentLayoutDocument.DocumentElement, childLayoutDocument.DocumentElement))
			{
				newNode = CreateIXmlNode(parentLayoutDocument.DocumentElement, childLayoutDocument.DocumentElement,  null, false);
			}
			else
			{
                //the nodes are equal and contain no change, so no childnodes are needed. Clone only the root node
				newNode = parentLayoutDocument.DocumentElement.CloneNode(false);
			}
			// Add the attribute for indicating that this is an incremental node
            XmlAttribute incAttr = newNode.OwnerDocument.CreateAttribute(INCSTAT);
            incAttr.AppendChild(newNode.OwnerDocument.CreateTextNode("true"));
			newNode.Attributes.Append(incAttr);
			return newNode;
		}

		/// <summary>
		/// Returns null when the two nodes are equal, so unchanged subtrees add nothing to the
		/// increment. The elementExists argument is not read here.
		/// </summary>
		XmlNode CreateIXmlNode (XmlNode parentNode, XmlNode childNode, XmlDocument childDocument, bool elementExists)
		{
			XmlNode newNode;
			if (!AreNodesEqual(parentNode, childNode))
			{
				if (childDocument == null)
				{
					newNode = childNode.CloneNode (false);
				}
				else
				{
					//make a copy of the child node, but don't copy its child nodes
					newNode = childDocument.ImportNode (childNode, false);
				}
				// The col check is made on the parent node, so a child that gains or loses the col
				// attribute is still diffed by the parent's kind.
				if (GetAttributeValue (parentNode, COLLECTION) == "true")
				{
					//the parent node is a collection: keep new members, changed members and the keys of the members
					foreach (XmlNode childChildNode in childNode.ChildNodes)
					{
						string key = GetAttributeValue(childChildNode, INCKEY);
						XmlNode parentNodeChild = GetNamedNode (parentNode, childChildNode.Name, key);
						if (parentNodeChild == null)
						{
							XmlNode newNodeChild = newNode.OwnerDocument.ImportNode(childChildNode, true);
							newNode.AppendChild(newNodeChild);
						}
						else if (parentNodeChild.InnerXml != childChildNode.InnerXml)
						{
							// A changed member is diffed further, keyed or not, so its changed
							// children reach the increment.
							XmlNode newChildNode = CreateIXmlNode (parentNodeChild, childChildNode, newNode.OwnerDocument, true);
							if (newChildNode != null)
							{
								newNode.AppendChild(newChildNode);
							}
						}
						else if (key != null)
						{
							// An unchanged keyed member is still written as an empty shell so the
							// merge keeps its key.
							XmlNode keyNode = newNode.OwnerDocument.ImportNode(childChildNode, false);
							newNode.AppendChild(keyNode);
						}
					} // foreach
				}
				else
				{
					//check childnodes of both parent and child
					//Check all members in the original node, if the member is no more present in the second node,
					//add an empty one that is marked as deleted
					foreach (XmlNode parentChildNode in parentNode.ChildNodes)
					{
						string key = GetAttributeValue(parentChildNode, INCKEY);
						XmlNode incrementalnode = GetNamedNode(childNode, parentChildNode.Name, key);
						if (incrementalnode != null)
						{
							//Node exists in child, we want to do a complete analysis of the parentnode here
							XmlNode newChildNode = CreateIXmlNode (parentChildNode, incrementalnode, newNode.OwnerDocument, false);
							if (newChildNode != null)
							{
								newNode.AppendChild(newChildNode);
							}
						} 
						else
						{
							// A parent node missing from the child is written as an empty element
							// with act="true", which the merger reads as a deletion; keyed nodes
							// are never marked.
							if (key == null) // Nodes that have a defined key are not marked as deleted
							{
								XmlNode deletedNode = newNode.OwnerDocument.CreateNode(XmlNodeType.Element, parentChildNode.Name, null);
								XmlAttribute newAttr = newNode.OwnerDocument.CreateAttribute(ACTION);
								newAttr.AppendChild(newNode.OwnerDocument.CreateTextNode("true"));
								deletedNode.Attributes.Append(newAttr);
								newNode.AppendChild(deletedNode);
							}
						}
					}
					//Check all nodes in the child node, if new ones are there, add them
					foreach (XmlNode childChildNode in childNode.ChildNodes)
					{
						string key = GetAttributeValue(childChildNode, INCKEY);
						XmlNode parentNodeChild = GetNamedNode (parentNode, childChildNode.Name, key);
						if (parentNodeChild == null)
						{
							// Only parent-less children are added here; matched ones were already
							// diffed in the loop above.
							XmlNode newNodeChild = newNode.OwnerDocument.ImportNode(childChildNode, true);
							newNode.AppendChild(newNodeChild);
						}
					} // foreach
				}
				return newNode;
			}
			return null;
		}
		
		// returns the value of the node's given attribute if it is there, or null
		static string GetAttributeValue(XmlNode node, string attribute)
		{
			if (node == null || node.Attributes == null)
				return null;
			XmlNode keyAttr = node.Attributes.GetNamedItem(attribute);
			if (keyAttr != null)
			{
				// Reads the attribute's first text child; an attribute with an empty value has
				// none and makes this throw.
				return keyAttr.FirstChild.Value;
			}
			return null;
		}
		/// <summary>
		/// Returns the first match only; with duplicate names or keys, later siblings are never
		/// found.
		/// </summary>
		internal static XmlNode GetNamedNode (XmlNode parent, string nodeName, string key)
		{
			if (parent == null)
			{
				return null;
			}
            //without a key we match on the node name
			if (key == null)
			{
				foreach (XmlNode node in parent.ChildNodes)
				{
					// Name matching ignores case in the invariant culture, as does the key
					// comparison below.
					if (String.Compare(node.Name, nodeName, true, System.Globalization.CultureInfo.InvariantCulture) == 0)
					{
						return node;
					}
				}
			}
			else // we use the key as a criteria here
			{
				//Get the collection's first child, the key of nodes is always in the first level of the Child node.
				foreach (XmlNode node in parent.ChildNodes)
				{
					string val = GetAttributeValue(node, INCKEY);
					if (val != null && String.Compare(val, key, true, System.Globalization.CultureInfo.InvariantCulture) == 0)
					{
						return node;
					}
				}
			}
			return null;
		}
		private bool AreNodesEqual(XmlNode orig, XmlNode other)
		{
			bool eq = (String.Compare(orig.OuterXml, other.OuterXml, true, System.Globalization.CultureInfo.InvariantCulture) == 0);
			return eq;
		}

    }
}
