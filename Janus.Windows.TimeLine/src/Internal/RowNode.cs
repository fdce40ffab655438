using System;
using System.Collections;
using System.Collections.Generic;

namespace Janus.Windows.TimeLine.Internal
{
	/// <summary>
	/// Represents a Node in the <see cref="TimeLine"/> control tree.
	/// </summary>
	internal class RowNode
	{
		private object parent;
		private object item;
		private RowType type;

		private bool expanded = true;
		private RowNodeCollection children = null;

		private int index = -1;

		/// <summary>
		/// Record rows never get a child collection, so Children stays null for them and code that
		/// walks children must check the type first.
		/// </summary>
		public RowNode(object parent, RowType type, object item, bool expanded)
		{
			this.parent = parent;
			this.type = type;
			this.item = item;	
			
			if(this.type != RowType.Record)
			{
				this.children = new RowNodeCollection(this);
			}
			
			this.expanded = expanded;
		}
		
		/// <summary>
		/// Parent row.
		/// </summary>
		internal object Parent
		{
			get { return this.parent; }
			set { this.parent = value; }
		}
		
		/// <summary>
		/// Associated object with this row.
		/// </summary>
		public object Item
		{
			get { return this.item; }
			set { this.item = value; }
		}
		
		/// <summary>
		/// Associated item with this row (if <see cref="Type"/> is <b>Record</b>).
		/// </summary>
		public TimeLineItem Record
		{
			get
			{
				if (this.type == RowType.Record)
					return (TimeLineItem) this.item;
				else
					return null;
			}
		}
		
		/// <summary>
		/// Gets the associated group with this row (if <see cref="Type"/> is <b>Group</b>).
		/// </summary>
		public TimeLineGroup Group
		{
			get
			{
				if (this.type == RowType.Group)
					return this.ChildNodes.Group;
				return null;
			}
		}
		

		/// <summary>
		/// Walks the ParentNode chain upward; true when the given node is any ancestor, false at
		/// the tree root.
		/// </summary>
		public bool IsDescendant(RowNode node)
		{
			if (this.ParentNode != null)
			{
				if (this.ParentNode == node)
					return true;
				else
					return this.ParentNode.IsDescendant(node);
			}
			
			return false;
		}
		
		/// <summary>
		/// Type of row.
		/// </summary>
		public RowType Type
		{
			get { return this.type; }
			set
			{
				if (this.type != value)
					this.type = value;
			}
		}
		
		/// <summary>
		/// Specifies if current group is expanded.
		/// </summary>
		public bool Expanded
		{
			get { return this.expanded; }
			set { this.expanded = value; }
		}
		
		/// <summary>
		/// Child nodes.
		/// </summary>
		public RowNodeCollection Children
		{
			get { return this.children; }
			set { this.children = value; }
		}
		
		/// <summary>
		/// Control tree.
		/// </summary>
		public TimeLine Tree
		{
			// The Tree row holds the control itself in parent, so the chain of ParentNode calls
			// ends there.
			get 
			{ 
				if (this.Type == RowType.SourceRow) 
					return (TimeLine) parent; 
				if (this.parent == null)
					return (TimeLine) parent; 
				return this.ParentNode.Tree; 
			}
		}
		
		/// <summary>
		/// Parent row.
		/// </summary>
		public RowNode ParentNode
		{
			// Only the Tree row stores a non-RowNode parent; every other row casts parent to
			// RowNode.
			get { return this.Type == RowType.SourceRow ? null : (RowNode) this.parent; }
		}
		
		/// <summary>
		/// Collection of the parent row that holds this node.
		/// </summary>
		public RowNodeCollection ChildNodes
		{
			get { return this.Type == RowType.SourceRow ? null : ((RowNode) this.parent).children; }
		}

		/// <summary>
		/// False only for a record row whose item is hidden.
		/// </summary>
		public bool Visible
		{
			get { return this.Record == null || this.Record.Visible_; }
		}

		/// <summary>
		/// Number of rows above this one: 0 for the source row, 1 for a first-level group.
		/// </summary>
		public int Level
		{
			get
			{
				int level = 0;
				for (RowNode node = this.ParentNode; node != null; node = node.ParentNode)
					level++;
				return level;
			}
		}

		public int Index
		{
			get{ return index;}
			set{index = value;}
		}

		/// <summary>
		/// Descends to the first level without a group and regroups its rows there, so calling this
		/// once per group builds one level of nesting per group.
		/// </summary>
		public void UpdateGroup(TimeLineGroup group)
		{
			if (children.Group == null)
			{
				children.AddRows(group);
			}
			else
			{
				foreach (RowNode childNode in children)
				{
					childNode.UpdateGroup(group);
				} 
			}
		}

		/// <summary>
		/// Numbers only leaf-level rows, 0, 1, 2 within each ungrouped collection; group rows keep
		/// the index they already have.
		/// </summary>
		internal void RefreshIndex()
		{
			if(children.Group == null)
			{
				int i = 0;
				foreach (RowNode childNode in children)
				{
					childNode.Index = i++;
				}
			}
			else
			{
				foreach(RowNode childNode in children)
				{
					if(childNode.children != null)
						childNode.RefreshIndex();
				}
			}
		}

		public bool FitsParentGroup()
		{
			if (this.ParentNode.Type == RowType.Record)
				return true;
			return this.ParentNode.MatchesParent(this);
		}

		/// <summary>
		/// When this row sits under a group, the removal is handed to the group row, which removes
		/// itself instead if this row is its only child, so no empty group is left behind.
		/// </summary>
		public void RemoveFromParent()
		{
			if (this.ChildNodes != null)
			{
				if(this.ParentNode.Type == RowType.Group)
				{
					// Flags the control that the group structure changed.
					this.Tree.groupsChanged = true;
					this.ParentNode.RemoveFromParent(this);
					return;
				}
				RowNodeCollection parentChildNodes = this.ChildNodes;
				parentChildNodes.Remove(this);
				this.Remove();
			}
		}

		public void RemoveFromParent(RowNode node)
		{
			// A group whose last child is going away removes itself from its own parent, recursing
			// up through empty groups.
			if (this.children.Count == 1 && this.children[0] == node)
			{
				this.RemoveFromParent();
			}
			else
			{
				this.children.Remove(node);
				node.Remove();
			}
		}

		/// <summary>
		/// True when the record in the given row falls in the same interval as this group's value
		/// and in every enclosing group's value.
		/// </summary>
		public bool MatchesParent(RowNode parent)
		{
			if (this.Type == RowType.Group)
			{
				bool groupMatch = Utilities.CompareByInterval(parent.Record.GetGroupFieldValue(this.Group.Index), this.Item, null, this.Group.GroupInterval) == 0;
				return groupMatch && this.ParentNode.MatchesParent(parent);
			}

			return true;
		}

		/// <summary>
		/// Moves the row only if it is out of order against a neighbour; returns true when it was
		/// moved.
		/// </summary>
		public bool RestorePosition()
		{
			RowNodeCollection parentChildNodes = this.ChildNodes;
			if(parentChildNodes != null)
			{
				IComparer comparer = new TimeLineComparer(this.Tree);

				object previousItem = null;
				object nextItem = null;
				if (this.Index > 0)
					previousItem = parentChildNodes[this.Index - 1];
				if (this.Index < parentChildNodes.Count - 1)
					nextItem = parentChildNodes[this.Index + 1];
			
				// A lone row in its collection is already in position.
				if (previousItem == null && nextItem == null)
					return false;

				if ((previousItem == null || comparer.Compare(previousItem, this) <= 0) &&
					(nextItem == null || comparer.Compare(this, nextItem) <= 0))
					return false;
				
				// Removing first keeps ResortItem from comparing the row with itself; ResortItem
				// then renumbers the indexes.
				parentChildNodes.Remove(this);
				parentChildNodes.ResortItem(this);

				return true;
			}

			return false;
		}

		/// <summary>
		/// Detaches this row; non-record rows also clear their children, which drops that child
		/// collection.
		/// </summary>
		public void Remove()
		{
			if(this.children != null && this.Type != RowType.Record)
				this.children.Clear();

			this.Parent = null;
		}
	}
}
