using System;
using System.ComponentModel;
using System.Drawing;

namespace Janus.Windows.ButtonBar
{
	public delegate void GroupEventHandler(object sender, GroupEventArgs e);
	public delegate void GroupCancelEventHandler(object sender, GroupCancelEventArgs e);
	public delegate void ItemEventHandler(object sender, ItemEventArgs e);
	public delegate void ItemCancelEventHandler(object sender, ItemCancelEventArgs e);
	public delegate void DrawButtonBarAreaEventHandler(object sender, DrawButtonBarAreaEventArgs e);

	/// <summary>
	/// Data of an event about a ButtonBarGroup.
	/// </summary>
	public class GroupEventArgs : EventArgs
	{
		private readonly ButtonBarGroup group;

		public GroupEventArgs(ButtonBarGroup group)
		{
			this.group = group;
		}

		/// <summary>
		/// The group the event is about.
		/// </summary>
		public ButtonBarGroup Group
		{
			get { return group; }
		}
	}

	/// <summary>
	/// Data of an event that can keep a ButtonBarGroup from being selected.
	/// </summary>
	public class GroupCancelEventArgs : CancelEventArgs
	{
		private readonly ButtonBarGroup group;

		public GroupCancelEventArgs(ButtonBarGroup group)
		{
			this.group = group;
		}

		/// <summary>
		/// The group about to be selected.
		/// </summary>
		public ButtonBarGroup Group
		{
			get { return group; }
		}
	}

	/// <summary>
	/// Data of an event about a ButtonBarItem.
	/// </summary>
	public class ItemEventArgs : EventArgs
	{
		private readonly ButtonBarItem item;

		public ItemEventArgs(ButtonBarItem item)
		{
			this.item = item;
		}

		/// <summary>
		/// The item the event is about.
		/// </summary>
		public ButtonBarItem Item
		{
			get { return item; }
		}
	}

	/// <summary>
	/// Data of an event that can keep a ButtonBarItem from being selected.
	/// </summary>
	public class ItemCancelEventArgs : CancelEventArgs
	{
		private readonly ButtonBarItem item;

		public ItemCancelEventArgs(ButtonBarItem item)
		{
			this.item = item;
		}

		/// <summary>
		/// The item about to be selected.
		/// </summary>
		public ButtonBarItem Item
		{
			get { return item; }
		}
	}

	/// <summary>
	/// Data of the DrawButtonBarArea event: where an owner-drawn area is to be painted. A handler
	/// that paints it sets Handled, and the bar then leaves the area alone.
	/// </summary>
	public class DrawButtonBarAreaEventArgs : EventArgs
	{
		private readonly Graphics graphics;
		private readonly ButtonBar buttonBar;
		private readonly ButtonBarArea area;
		private readonly Rectangle bounds;
		private readonly object element;

		public DrawButtonBarAreaEventArgs(Graphics graphics, ButtonBar buttonBar, ButtonBarArea area, Rectangle bounds, object element)
		{
			this.graphics = graphics;
			this.buttonBar = buttonBar;
			this.area = area;
			this.bounds = bounds;
			this.element = element;
		}

		/// <summary>The surface to paint on.</summary>
		public Graphics Graphics { get { return graphics; } }

		/// <summary>The area to paint.</summary>
		public ButtonBarArea Area { get { return area; } }

		/// <summary>The bounds of the area.</summary>
		public Rectangle Bounds { get { return bounds; } }

		/// <summary>The group (GroupHeader) or item (Item) painted, if any.</summary>
		public object Element { get { return element; } }

		/// <summary>Set by a handler that painted the area.</summary>
		public bool Handled { get; set; }
	}
}
