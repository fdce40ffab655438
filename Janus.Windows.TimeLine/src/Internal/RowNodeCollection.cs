/*
 * Keeps the child rows of one RowNode in order and builds the group layers of the row tree. Add,
 * Insert and Remove keep each node's Index equal to its slot in the list. A collection with a
 * Group holds group rows, and each group row's Children carries the next group level. AddRows
 * turns a flat, sorted list of records into one such layer, and AddItem sends a single record down
 * through the layers, creating group rows as needed. Order comes from a TimeLineComparer built on
 * the TimeLine that parentNode.Tree reaches.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing.Design;
using System.Data;

namespace Janus.Windows.TimeLine.Internal
{
    /// <summary>
	/// Represents a collection of <see cref="RowNode"/> objects.
	/// </summary>
	internal class RowNodeCollection : ICollection
	{
		private ArrayList innerList;
		/// <summary>
		/// The row that owns this list; Add and Insert make it the Parent of every node placed
		/// here.
		/// </summary>
		internal RowNode parentNode = null;
		

		/// <summary>
		/// Null for a list of record rows; otherwise the group whose values the group rows in this
		/// list hold.
		/// </summary>
		private TimeLineGroup associatedGroup = null;

		public RowNodeCollection(RowNode parentNode)
		{
			this.parentNode = parentNode;
			this.innerList = new ArrayList();
		}

		/// <summary>
		/// Adds a <see cref="RowNode"/> to the row tree.
		/// </summary>
		/// <param name="node"></param>
		public void Add(RowNode node)
		{
			// The new node's Index equals the count before the append, so no renumbering is
			// needed: appending to three nodes gives Index 3.
			node.Index = this.innerList.Count;
			node.Parent = this.parentNode;
			
			this.innerList.Add(node);
		}

		/// <summary>
		/// Gets or sets the associated group for this collection of rows. <b>null</b> if no grouping options are available.
		/// </summary>
		public TimeLineGroup Group
		{
			get { return this.associatedGroup; }
			set { this.associatedGroup = value; }
		}
		
		#region ICollection Members

		/// <summary>
		/// Copies data to an array.
		/// </summary>
		/// <param name="array"></param>
		/// <param name="index"></param>
		public void CopyTo(Array array, int index)
		{
			this.innerList.CopyTo(array, index);
		}

		/// <summary>
		/// Gets the number of Rows in the collection.
		/// </summary>
		public int Count
		{
			get { return this.innerList.Count; }
		}

		public bool IsSynchronized
		{
			get { return this.innerList.IsSynchronized; }
		}

		/// <summary>
		/// Gets if the collection is read only.
		/// </summary>
		public bool IsReadOnly
		{
			get { return this.innerList.IsReadOnly; }
		}

		public object SyncRoot
		{
			get { return this.innerList.SyncRoot; }
		}
		#endregion

		#region IEnumerator implementation
		/// <summary>
		/// Gets the enumerator.
		/// </summary>
		/// <returns></returns>
		public IEnumerator GetEnumerator()
		{
			return this.innerList.GetEnumerator();
		}
		#endregion
		
		/// <summary>
		/// Removes all unused memory.
		/// </summary>
		public void TrimToSize()
		{
			this.innerList.TrimToSize();
		}

		/// <summary>
		/// Only a grouped list detaches its group rows, and each of them clears its own children in
		/// turn. The list, the group and the owner are then dropped.
		/// </summary>
		internal void Clear()
		{
			if(this.associatedGroup != null)
			{
				foreach (RowNode node in innerList)
				{
					node.Remove();
				}	
			}
			this.innerList.Clear();
			this.innerList = null;
			this.associatedGroup = null;
			this.parentNode = null;
		}

		/// <summary>
		/// Sorting the flat list first matters. UpdateGroup then applies each group in order, and
		/// AddRows only opens a new group row when adjacent values differ, so equal values must
		/// already sit together.
		/// </summary>
		public void Sort()
		{
			TimeLine tree = this.parentNode.Tree;
			TimeLineComparer comparer = new TimeLineComparer(tree);

			this.innerList.Sort(comparer);
			
			if(tree.Groups.Count == 0)
				return;
			
			RowNode parent = this.parentNode;
			
			foreach (TimeLineGroup group in tree.Groups)
			{
				parent.UpdateGroup(group);
			}
		}

		/// <summary>
		/// Renumbers after removal: removing Index 1 from four nodes leaves Indexes 0, 1, 2.
		/// </summary>
		public void Remove(RowNode node)
		{
			this.innerList.Remove(node);
			RefreshIndexes();
		}

		public void Resort()
		{
			if (this.parentNode != null)
			{
				IComparer comparer = new TimeLineComparer(this.parentNode.Tree);

				this.innerList.Sort(comparer);

				RefreshIndexes();
			}
		}

		/// <summary>
		/// Insertion by linear scan: the row goes in front of the first node it compares less than
		/// or equal to, so it lands ahead of equal nodes. It is appended if no such node exists.
		/// </summary>
		public void ResortItem(RowNode row)
		{
			IComparer comparer = new TimeLineComparer(this.parentNode.Tree);

			for (int cont = 0; cont < this.innerList.Count; cont++)
			{
				if (comparer.Compare(row, this.innerList[cont]) <= 0)
				{
					this.Insert(cont, row);
					return;
				}
			}

			this.Add(row);
		}

		/// <summary>
		/// Reads Record on every node, so it applies only to a list of record rows.
		/// </summary>
		public RowNode FindByIndex(int index)
		{
			foreach (RowNode node in this.innerList)
			{
				if(node.Record.indexInCollection == index)
					return node;
			}

			return null;
		}

		/// <summary>
		/// A list without a Group takes the record directly in sorted position. Otherwise the
		/// record goes into the first group row whose value matches within the group's interval, or
		/// into a new group row.
		/// </summary>
		public void AddItem(RowNode row)
		{
			if (this.associatedGroup == null)
			{
				this.ResortItem(row);
				return;
			}

			bool groupMatch = false;
			foreach (RowNode node in innerList)
			{
				groupMatch =
					Utilities.CompareByInterval(row.Record.GetGroupFieldValue(this.associatedGroup.Index), node.Item, null,
								 this.Group.GroupInterval) == 0;

				if (groupMatch)
				{
					RowNodeCollection children = node.Children;
					children.AddItem(row);
					break;
				}
			}

			if (!groupMatch)
			{
				bool expanded = true;
				// Only the last group level follows RowHeaderGroupMode when
				// ShowLastGroupAsRowHeader is set; with two groups, that level is Index 1.
				if(this.associatedGroup.Index == this.parentNode.Tree.Groups.Count-1 && this.parentNode.Tree.ShowLastGroupAsRowHeader == true)
				{
					expanded = this.parentNode.Tree.RowHeaderGroupMode == GroupMode.Expanded;
				}
				else
				{
					expanded = this.parentNode.Tree.GroupMode == GroupMode.Expanded;

				}
				RowNode groupRow = this.CreateGroupRow(row.Record.GetValue(this.associatedGroup.Field), expanded);
				// Group rows of the last level get no Group on their children, so records added
				// there go through ResortItem.
				if (this.associatedGroup.Index < this.parentNode.Tree.Groups.Count -1)
				{
					groupRow.Children.associatedGroup = this.parentNode.Tree.Groups[
							this.associatedGroup.Index+1];
				}
				
				int c;
				bool done = false;
				for (int cont = 0; cont < this.innerList.Count; cont++)
				{
					c = Utilities.CompareByInterval(row.Record.GetGroupFieldValue(this.associatedGroup.Index), this[cont].Item, null, this.Group.GroupInterval);
					// After negation, c <= 0 places the new group row ahead of the first existing
					// one that compares less than or equal to it in descending order.
					if (this.associatedGroup.SortOrder == SortOrder.Descending)
						c = -c;

					if (c <= 0)
					{
						this.Insert(cont, groupRow);
						done = true;
						break;
					}
				}

				if (!done)
				{
					this.Add(groupRow);
				}

				// Recursion places the record inside the new group row, creating deeper levels the
				// same way.
				groupRow.Children.AddItem(row);
			}
		}

		private RowNode CreateGroupRow(object val, bool expanded)
		{
			RowNode newNode = new RowNode(this.parentNode, RowType.Group, val, expanded);
			this.parentNode.Tree.groupsChanged = true;
			return newNode;
		}

		/// <summary>
		/// One pass builds a new layer in which each run of adjacent records with equal values
		/// (within the interval) becomes one group row. Equal values that are not adjacent yield
		/// separate group rows. The new collection replaces the owner's Children. childList.Add
		/// re-parents each record to its group row and renumbers it inside that group.
		/// </summary>
		internal void AddRows(TimeLineGroup group)
		{
			RowNodeCollection newList;
			RowNodeCollection childList = null;
			RowNode newNode = null;

			// Starts true so the first record always opens a group row.
			bool groupMatch = true;

			newList = new RowNodeCollection(this.parentNode);
			foreach (RowNode node in this.innerList)
			{
				if (newNode != null)
					groupMatch =
						!(Utilities.CompareByInterval(
							node.Record._dataValues[group.Index],
							newNode.Item,
							null,
							group.GroupInterval) == 0);

				if (groupMatch)
				{
					if (childList != null)
						childList.TrimToSize();

					bool expanded = false;
					if(group.Index == this.parentNode.Tree.Groups.Count - 1 && this.parentNode.Tree.ShowLastGroupAsRowHeader == true)
					{
						expanded = this.parentNode.Tree.GetRowHeaderGroupMode() == GroupMode.Expanded;
					}
					else
					{
						expanded = this.parentNode.Tree.GroupMode == GroupMode.Expanded;
					}

					newNode = new RowNode(this.parentNode, RowType.Group, node.Record._dataValues[group.Index], expanded);
					newList.Add(newNode);
					childList = newNode.Children;
				}

				if (childList != null)
					childList.Add(node);
			}

			newList.Group = group;
			this.parentNode.Children = newList;
		}

		public RowNode this[int index]
		{
			get	{ return (RowNode) this.innerList[index]; }
		}

		/// <summary>
		/// Re-parents the row and renumbers every node, since all later slots shift by one.
		/// </summary>
		public void Insert(int index, RowNode row)
		{
			row.Parent = this.parentNode;
			this.innerList.Insert(index, row);
			RefreshIndexes();
		}

		private void RefreshIndexes()
		{
			for (int cont = 0; cont < this.innerList.Count; cont++)
			{
				((RowNode) this.innerList[cont]).Index = cont;
			}
		}

		public RowNode FindByChildIndex(int index)
		{
			foreach (RowNode node in this.innerList)
			{
				if (node.Record.ownerIndex == index)
					return node;
			}

			return null;
		}

		/// <summary>
		/// Depth-first walk that skips group rows and returns only leaf rows in display order:
		/// groups A[r1, r2] and B[r3] give r1, r2, r3.
		/// </summary>
		internal ArrayList GetNodesList()
		{
			ArrayList resultList = new ArrayList();
			foreach (RowNode node in innerList)
			{
				if(node.Type == RowType.Group)
				{
					node.Children.AddItemsToList(resultList);
				}
				else
				{
					resultList.Add(node);
				}
			}
			return resultList;
		}

		private void AddItemsToList(ArrayList arrayList)
		{
			foreach (RowNode node in innerList)
			{
				if(node.Type == RowType.Group)
				{
					node.Children.AddItemsToList(arrayList);
				}
				else
				{
					arrayList.Add(node);
				}
			}
		}
	}
}
