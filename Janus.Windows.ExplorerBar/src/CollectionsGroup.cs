using System;
using System.Security.Permissions;
using System.Collections;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Reflection;
using System.Windows.Forms;

namespace Janus.Windows.ExplorerBar
{
	/// <summary>
	/// Lets the designer recreate a group from code by calling the parameterless ExplorerBarGroup
	/// constructor; no property values go into the descriptor.
	/// </summary>
	public class ExplorerBarGroupConverter : TypeConverter 
	{ 
		public override bool CanConvertTo(ITypeDescriptorContext context, 
			Type destinationType) 
		{
			if (destinationType == typeof(InstanceDescriptor)) 
				return true;

			return base.CanConvertTo(context, destinationType);
		}

		public override object ConvertTo(ITypeDescriptorContext context, 
			System.Globalization.CultureInfo culture, 
			object value, Type destinationType) 
		{
			if (destinationType == typeof(InstanceDescriptor)) 
			{
				ConstructorInfo ci = typeof(ExplorerBarGroup).GetConstructor(new Type[0]);

				// The false marks the descriptor as incomplete, so the designer still writes the
				// group's properties after the constructor call.
				return new InstanceDescriptor(ci, new object[0], false);
			}
			return base.ConvertTo (context, culture, value, destinationType);
		}
	}

	/// <summary>
	/// Represents a Collection of <see cref="ExplorerBarGroup"/> objects.
	/// </summary>
	[Serializable()]
	public class ExplorerBarGroupCollection : CollectionBase, Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport
	{
		string Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.Identifier { get { return null; } }
		bool Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.IsCollection { get { return true; } }
		/// <summary>
		/// Loading replaces the whole list: existing groups are cleared first, then entries
		/// "Group0", "Group1", ... are read until the first missing key, so a gap in the numbering
		/// ends the load there.
		/// </summary>
		void Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.Deserialize(Janus.Windows.Common.Layouts.JanusLayoutReader info)
		{
			base.Clear();
			
			int index = 0;
			Janus.Windows.Common.Layouts.PropertyValue pv = info[ "Group" + index];
			while (pv != null)
			{
				ExplorerBarGroup group = new ExplorerBarGroup();
				// The group joins the list and gets its collection and index before its own values
				// are read, so anything it does while deserializing already sees it as a member at
				// its final position.
				this.List.Add(group);
				group.collection = this;
				group.index = index;
				index++;
				pv.DeserializeObject( group);
				pv = info["Group" + index];
			}
		}
		/// <summary>
		/// Keys are written from zero with no gaps, matching the sequence Deserialize reads back.
		/// </summary>
		void Janus.Windows.Common.Layouts.IJanusXmlLayoutsSupport.Serialize(Janus.Windows.Common.Layouts.JanusLayoutWriter info)
		{
			int i = 0;
			foreach (ExplorerBarGroup group in this)
			{
				info.AddValue("Group" + i, group);
				i++;
			}
		}
		private ExplorerBar parent = null;
		private bool enableBroadCatSet = true;

		internal ExplorerBarGroupCollection(ExplorerBar ExplorerBar)
		{
			if (ExplorerBar == null)
			{
				throw new ArgumentNullException();
			}

			this.Owner = ExplorerBar;
		}

		/// <summary>
		/// Determinates whether a <see cref="ExplorerBarGroup"/> object is contained in the collection.
		/// </summary>
		/// <returns><see langword="True"/> if the <see cref="ExplorerBarGroup"/> object is contained in the collection, otherwise it returns <see langword="False"/>.</returns>
		public bool Contains(ExplorerBarGroup group)
		{
			return List.Contains(group);
		}
		internal ExplorerBar Owner
		{
			get { return parent; }
			set
			{
				this.parent = value;
				if(this.parent!=null) SetIndex();
			}
		}
		internal void OnAddContainerGroup(ExplorerBarGroup group)
		{
			if (parent != null)
			{
				parent.AddContainer(group);
			}
		}

		/// <summary>
		/// Inserts a <see cref="ExplorerBarGroup"/> object at the specified index.
		/// </summary>
		public void Insert(int index, ExplorerBarGroup group)
		{
			// A group can belong to only one collection at a time; it must be removed from its
			// current one first.
			if (group.collection != null)
				throw new InvalidOperationException();
			
			// Groups from the insert point to the end move up by one so each stored index keeps
			// matching the list position.
			for (int i = index; i < base.Count; i++)
				this[i].index++;
			group.index = index;

			List.Insert(index, group);
			group.collection = this;

			if (group.Container)
				OnAddContainerGroup(group);

			SetIndex();
		}
		internal void OnRemoveContainerGroup(ExplorerBarGroup group)
		{
			if (Owner != null)
			{
				Owner.AddContainer(group);
			}
		}
		internal void SetIndex()
		{
			if (parent != null)
			{
				parent.RefreshLayout();
			}
		}
		/// <summary>
		/// A group in a bar is expanded or collapsed by the bar, which raises the events and lays the
		/// groups out again; without a bar only the flag changes.
		/// </summary>
		internal void ToggleExpanded(ExplorerBarGroup group)
		{
			if (parent != null)
				parent.ToggleGroupExpanded(group);
			else
				group.SetExpanded(!group.Expanded);
		}
		internal void InvalidateDraw()
		{
			if (parent != null)
				parent.Invalidate(true);
		}
		/// <summary>
		/// Adds a new objects to the collection.
		/// </summary>
		/// <param name="groups">An array of <see cref="ExplorerBarGroup"/> objects to add.</param>
		public void AddRange(ExplorerBarGroup[] groups)
		{
			foreach(ExplorerBarGroup group in groups)
				Add(group);

			SetIndex();
		}
		/// <summary>
		/// Adds a new <see cref="ExplorerBarGroup"/> object.
		/// </summary>
		/// <param name="group">The <see cref="ExplorerBarGroup"/> to add.</param>
		public void Add(ExplorerBarGroup group)
		{
			if (group.collection != null) 
				throw new InvalidOperationException();

			// The new index is the count before adding, so it equals the position the group takes
			// at the end of the list.
			group.index = Count;
			group.collection = this;			

			this.List.Add(group);

			if (group.Container)
				OnAddContainerGroup(group);

			SetIndex();
		}
		/// <summary>
		/// Adds a new <see cref="ExplorerBarGroup"/> object.
		/// </summary>
		public void Add(string text)
		{
			ExplorerBarGroup group = new ExplorerBarGroup(text);
			Add(group);
		}

		/// <summary>
		/// Removes a <see cref="ExplorerBarGroup"/> object.
		/// </summary>
		/// <param name="group">The <see cref="ExplorerBarGroup"/> to remove.</param>
		public void Remove(ExplorerBarGroup group)
		{
			if (List.Contains(group))
			{
				// Groups after the removed one move down by one; this runs before the removal,
				// while group.index still holds the old position.
				for (int i = group.index+1; i < base.Count; i++)
					this[i].index--;

				base.List.Remove(group);
				// Clearing the Container flag is skipped while RemoveWithoutCheck is emptying the
				// list, so its side effects do not run then.
				if (enableBroadCatSet)
					group.Container = false;

				group.collection = null;
				SetIndex();
			}
		}
		/// <summary>
		/// Removes the <see cref="ExplorerBarGroup"/> at the index specified from the collection.
		/// </summary>
		/// <param name="index">The index of the <see cref="ExplorerBarGroup"/> to remove.</param>
		public void RemoveAt(int index)
		{
			ExplorerBarGroup group = this[index];
			Remove(group);
		}

		/// <summary>
		/// Retrives a <see cref="ExplorerBarGroup"/> object by its <see cref="ExplorerBarGroup.Key"/> property.
		/// </summary>
		public ExplorerBarGroup this[string key]
		{
			get
			{
				foreach (ExplorerBarGroup group in this)
				{
					// Keys are compared case-insensitively, and the first match in list order
					// wins; when no key matches an exception is thrown instead of null being
					// returned.
					if (string.Compare(group.Key,key,true) == 0)
						return group;
				}
				throw new ArgumentOutOfRangeException();
			}
		}		
		/// <summary>
		/// Moves a <see cref="ExplorerBarGroup"/> object at a specific index.
		/// </summary>
		public void MoveAt(int index, ExplorerBarGroup group)
		{
			if (!List.Contains(group))
			{
				throw new InvalidOperationException();
			}
			// The two groups trade places: for a group at 3 moved to 1, the group at 1 goes to 3
			// and all others stay where they are.
			int oldIndex = group.index;
			ExplorerBarGroup groupAt = (ExplorerBarGroup)this.List[index];

			List.RemoveAt(index);
			List.Insert(index, group);
			group.index = index;

			this.List.RemoveAt(oldIndex);
			this.List.Insert(oldIndex, groupAt);
			groupAt.index = oldIndex;
			SetIndex();
		}
		protected override void OnClear()
		{
			foreach (ExplorerBarGroup group in this)
			{
				if (enableBroadCatSet)
					group.Container = false;
				group.collection = null;
			}
		}
		/// <summary>
		/// Empties the list without clearing each group's Container flag; the flag is restored
		/// afterwards so later removals behave normally.
		/// </summary>
		internal void RemoveWithoutCheck()
		{
			enableBroadCatSet = false;
			base.List.Clear();
			enableBroadCatSet = true;
		}
		protected override void OnClearComplete()
		{
			SetIndex();
		}

		/// <summary>
		/// Retrives a <see cref="ExplorerBarGroup"/> object by its index in the collection.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public ExplorerBarGroup this[int index]
		{
			get
			{
				return (ExplorerBarGroup)base.List[index];
			}
		}
	}
}
