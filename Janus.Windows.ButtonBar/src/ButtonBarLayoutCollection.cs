/*
 * Holds ButtonBarLayout objects at one level of the tree, either the top level of a bar or the
 * children of one layout, and keeps each layout's ParentCollection pointing back at the collection
 * that holds it. The insert hooks accept only layouts that have no owner yet. The remove hooks
 * clear that owner, and also the bar's CurrentLayout when that layout is the one removed.
 * Serialize writes the layouts under numbered names, and Deserialize rebuilds them in the same
 * order.
 */
using System;
using System.Collections;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.ButtonBar
{
	/// <summary>
	/// The layouts of a ButtonBar (ButtonBar.Layouts) or the child layouts of a layout.
	/// </summary>
	public class ButtonBarLayoutCollection : CollectionBase, IJanusXmlLayoutsSupport
	{
		/// <summary>
		/// Set only for a top-level collection; a child collection leaves it null and reaches the
		/// bar through parentLayout.
		/// </summary>
		private readonly ButtonBar buttonBar;
		private readonly ButtonBarLayout parentLayout;

		internal ButtonBarLayoutCollection(ButtonBar buttonBar)
		{
			this.buttonBar = buttonBar;
		}

		internal ButtonBarLayoutCollection(ButtonBarLayout parentLayout)
		{
			this.parentLayout = parentLayout;
		}

		internal ButtonBarLayout ParentLayout
		{
			get { return this.parentLayout; }
		}

		internal ButtonBar GetButtonBar()
		{
			// Climbs parent layouts until it reaches the top-level collection, which returns its
			// stored bar; a collection built with a null bar yields null.
			return this.parentLayout == null ? this.buttonBar : this.parentLayout.GetButtonBar();
		}

		public ButtonBarLayout this[int index]
		{
			get { return (ButtonBarLayout)List[index]; }
		}

		public ButtonBarLayout this[string key]
		{
			get
			{
				// Keys match without regard to case, so "Main" finds a layout keyed "main"; with
				// repeated keys the first in list order wins.
				foreach (ButtonBarLayout layout in this)
					if (string.Compare(layout.Key, key, true) == 0)
						return layout;
				// A missing key throws instead of returning null; use Contains(string) first to
				// test.
				throw new ArgumentOutOfRangeException();
			}
		}

		public void Add(ButtonBarLayout layout)
		{
			List.Add(layout);
		}

		public void Remove(ButtonBarLayout layout)
		{
			List.Remove(layout);
		}

		public int IndexOf(ButtonBarLayout layout)
		{
			return List.IndexOf(layout);
		}

		public bool Contains(ButtonBarLayout layout)
		{
			return List.Contains(layout);
		}

		public bool Contains(string key)
		{
			foreach (ButtonBarLayout layout in this)
				if (string.Compare(layout.Key, key, true) == 0)
					return true;
			return false;
		}

		/// <summary>
		/// The first layout flagged current, searching each layout and then its children.
		/// </summary>
		internal ButtonBarLayout GetCurrentLayout()
		{
			foreach (ButtonBarLayout layout in this)
			{
				ButtonBarLayout current = layout.FindCurrentLayout();
				if (current != null)
					return current;
			}
			return null;
		}

		protected override void OnInsert(int index, object value)
		{
			ButtonBarLayout layout = value as ButtonBarLayout;
			if (layout == null)
				throw new ArgumentException();
			// A layout belongs to one collection at a time, so it must first be removed from the
			// old one, whose OnRemoveComplete clears ParentCollection.
			if (layout.ParentCollection != null)
				throw new InvalidOperationException();
		}

		/// <summary>
		/// The owner is set only after the insert has succeeded.
		/// </summary>
		protected override void OnInsertComplete(int index, object value)
		{
			((ButtonBarLayout)value).ParentCollection = this;
		}

		protected override void OnRemoveComplete(int index, object value)
		{
			// A bar whose current layout is removed has none.
			ButtonBar bar = this.GetButtonBar();
			if (bar != null && bar.CurrentLayout == value)
				bar.CurrentLayout = null;
			((ButtonBarLayout)value).ParentCollection = null;
		}

		/// <summary>
		/// Runs before the list is emptied, so the layouts can still be enumerated here to detach
		/// them.
		/// </summary>
		protected override void OnClear()
		{
			foreach (ButtonBarLayout layout in this)
				layout.ParentCollection = null;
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
			// Names run ButtonBarLayout0, ButtonBarLayout1 and so on in list order, and
			// Deserialize depends on them being consecutive.
			for (int i = 0; i < Count; i++)
				writer.AddValue("ButtonBarLayout" + i, this[i]);
		}

		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader reader)
		{
			// Clearing detaches the current layouts through OnClear; reading then stops at the
			// first missing index, so entries 0, 1 and 3 load only two layouts.
			this.Clear();
			for (int i = 0; reader["ButtonBarLayout" + i] != null; i++)
			{
				ButtonBarLayout layout = new ButtonBarLayout();
				reader["ButtonBarLayout" + i].DeserializeObject(layout);
				// Add goes through OnInsert and OnInsertComplete, so each loaded layout gets this
				// collection as its owner.
				this.Add(layout);
			}
		}
	}
}
