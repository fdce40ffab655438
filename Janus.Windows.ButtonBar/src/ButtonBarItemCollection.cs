using System;
using System.Collections;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.ButtonBar
{
	/// <summary>
	/// The items of a ButtonBarGroup. An item knows its collection and index; the group is told
	/// when items come, go or change.
	/// </summary>
	public class ButtonBarItemCollection : CollectionBase, IJanusXmlLayoutsSupport
	{
		private readonly ButtonBarGroup group;

		public ButtonBarItemCollection(ButtonBarGroup group)
		{
			this.group = group;
		}

		/// <summary>
		/// The group the items belong to.
		/// </summary>
		internal ButtonBarGroup Group
		{
			get { return group; }
		}

		public ButtonBarItem this[int index]
		{
			get { return (ButtonBarItem)List[index]; }
		}

		public ButtonBarItem this[string key]
		{
			get
			{
				foreach (ButtonBarItem item in this)
					if (string.Compare(item.Key, key, true) == 0)
						return item;
				throw new ArgumentOutOfRangeException();
			}
		}

		public void Add(ButtonBarItem item)
		{
			List.Add(item);
		}

		public void AddRange(ButtonBarItem[] items)
		{
			foreach (ButtonBarItem item in items)
				List.Add(item);
		}

		public void Insert(int index, ButtonBarItem item)
		{
			List.Insert(index, item);
		}

		public void Remove(ButtonBarItem item)
		{
			List.Remove(item);
		}

		public int IndexOf(ButtonBarItem item)
		{
			return List.IndexOf(item);
		}

		public bool Contains(ButtonBarItem item)
		{
			return List.Contains(item);
		}

		/// <summary>
		/// An item changed in a way that can move the others: the group is laid out again.
		/// </summary>
		internal void HandleChildStateChange()
		{
			group.NotifyChanged();
		}

		/// <summary>
		/// An item changed its look only: the group is repainted.
		/// </summary>
		internal void HandleChildAppearanceChanged()
		{
			group.RefreshIfSelected();
		}

		private void Reindex()
		{
			for (int i = 0; i < Count; i++)
				this[i].index = i;
		}

		protected override void OnInsert(int index, object value)
		{
			ButtonBarItem item = value as ButtonBarItem;
			if (item == null)
				throw new ArgumentException();
			if (item.collection != null)
				throw new InvalidOperationException();
		}

		protected override void OnInsertComplete(int index, object value)
		{
			((ButtonBarItem)value).collection = this;
			Reindex();
			group.NotifyChanged();
		}

		protected override void OnRemoveComplete(int index, object value)
		{
			((ButtonBarItem)value).collection = null;
			Reindex();
			group.NotifyChanged();
		}

		protected override void OnClear()
		{
			foreach (ButtonBarItem item in this)
				item.collection = null;
		}

		protected override void OnClearComplete()
		{
			group.NotifyChanged();
		}

		string IJanusXmlLayoutsSupport.Identifier
		{
			get { return null; }
		}

		bool IJanusXmlLayoutsSupport.IsCollection
		{
			get { return true; }
		}

		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter writer)
		{
			for (int i = 0; i < Count; i++)
				writer.AddValue("Item" + i, this[i]);
		}

		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader reader)
		{
			this.Clear();
			for (int i = 0; reader["Item" + i] != null; i++)
			{
				ButtonBarItem item = new ButtonBarItem();
				reader["Item" + i].DeserializeObject(item);
				this.Add(item);
			}
		}
	}
}
