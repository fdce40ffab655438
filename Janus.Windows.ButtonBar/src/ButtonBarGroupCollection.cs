using System;
using System.Collections;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.ButtonBar
{
	/// <summary>
	/// The groups of a ButtonBar. A group knows its collection and index; the bar is told when a
	/// group comes or goes, changes or becomes a container.
	/// </summary>
	public class ButtonBarGroupCollection : CollectionBase, IJanusXmlLayoutsSupport
	{
		private readonly ButtonBar buttonBar;

		public ButtonBarGroupCollection(ButtonBar buttonBar)
		{
			this.buttonBar = buttonBar;
		}

		public ButtonBarGroup this[int index]
		{
			get { return (ButtonBarGroup)List[index]; }
		}

		public ButtonBarGroup this[string key]
		{
			get
			{
				foreach (ButtonBarGroup group in this)
					if (string.Compare(group.Key, key, true) == 0)
						return group;
				throw new ArgumentOutOfRangeException();
			}
		}

		public void Add(ButtonBarGroup group)
		{
			List.Add(group);
		}

		public void AddRange(ButtonBarGroup[] groups)
		{
			foreach (ButtonBarGroup group in groups)
				List.Add(group);
		}

		public void Insert(int index, ButtonBarGroup group)
		{
			List.Insert(index, group);
		}

		public void Remove(ButtonBarGroup group)
		{
			List.Remove(group);
		}

		public int IndexOf(ButtonBarGroup group)
		{
			return List.IndexOf(group);
		}

		public bool Contains(ButtonBarGroup group)
		{
			return List.Contains(group);
		}

		/// <summary>
		/// The bar the groups belong to.
		/// </summary>
		internal ButtonBar GetButtonBar()
		{
			return buttonBar;
		}

		/// <summary>
		/// A group became or stopped being a container: the bar makes or drops its control.
		/// </summary>
		internal void NotifyContainerChanged(ButtonBarGroup group)
		{
			if (buttonBar != null)
				buttonBar.UpdateGroupContainer(group);
		}

		/// <summary>
		/// A group's style changed: the bar lays its groups out again.
		/// </summary>
		internal void NotifyStyleChanged()
		{
			if (buttonBar != null)
				buttonBar.RefreshLayout(false);
		}

		/// <summary>
		/// A group changed: the bar lays its groups out again.
		/// </summary>
		internal void NotifyGroupChanged()
		{
			if (buttonBar != null)
				buttonBar.RefreshLayout(false);
		}

		/// <summary>
		/// The selected group changed its look: the bar repaints.
		/// </summary>
		internal void NotifyAppearanceChanged()
		{
			if (buttonBar != null)
				buttonBar.InvalidateBar();
		}

		/// <summary>
		/// Off while the bar moves a group to another place (a Remove and an Insert): the bar is
		/// not told, so its selection and layout stay as they are.
		/// </summary>
		internal bool raiseEvents = true;

		private void Reindex()
		{
			for (int i = 0; i < Count; i++)
				this[i].index = i;
		}

		protected override void OnInsert(int index, object value)
		{
			ButtonBarGroup group = value as ButtonBarGroup;
			if (group == null)
				throw new ArgumentException();
			if (group.groupCollection != null)
				throw new InvalidOperationException();
		}

		protected override void OnInsertComplete(int index, object value)
		{
			ButtonBarGroup group = (ButtonBarGroup)value;
			group.groupCollection = this;
			Reindex();
			if (buttonBar == null || !raiseEvents)
				return;
			if (group.Container)
				buttonBar.UpdateGroupContainer(group);
			buttonBar.SetGroupVisible(group, group.Visible);
		}

		protected override void OnRemove(int index, object value)
		{
			// The bar moves its selection off a group before the group leaves.
			if (buttonBar != null && raiseEvents && buttonBar.SelectedGroup == value && Count > 1)
				buttonBar.SetGroupVisible((ButtonBarGroup)value, false);
		}

		protected override void OnRemoveComplete(int index, object value)
		{
			ButtonBarGroup group = (ButtonBarGroup)value;
			group.groupCollection = null;
			Reindex();
			if (buttonBar == null || !raiseEvents)
				return;
			if (buttonBar.SelectedGroup == group)
				buttonBar.SelectedGroup = Count > 0 ? this[0] : null;
			buttonBar.RefreshLayout(true);
		}

		protected override void OnClear()
		{
			foreach (ButtonBarGroup group in this)
				group.groupCollection = null;
		}

		protected override void OnClearComplete()
		{
			if (buttonBar != null)
			{
				buttonBar.SelectedGroup = null;
				buttonBar.RefreshLayout(true);
			}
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
				writer.AddValue("Group" + i, this[i]);
		}

		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader reader)
		{
			this.Clear();
			for (int i = 0; reader["Group" + i] != null; i++)
			{
				ButtonBarGroup group = new ButtonBarGroup();
				reader["Group" + i].DeserializeObject(group);
				this.Add(group);
			}
		}
	}
}
