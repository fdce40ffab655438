using System;
using System.Windows.Forms;

namespace Janus.Windows.TimeLine.Design
{
	/// <summary>
	/// The small list combo of the filter rows (FilterRow): its items, selection and change handler are
	/// set through a(...), the selected index and item read through c() and d(); a() gives the
	/// style of its drop-down button.
	/// </summary>
	[System.ComponentModel.ToolboxItem(false)]
	internal class FilterComboBox : ComboBox
	{
		private ScrollBarStyle buttonStyle = new ScrollBarStyle();

		internal FilterComboBox()
		{
			this.DropDownStyle = ComboBoxStyle.DropDownList;
		}

		internal ScrollBarStyle a()
		{
			return buttonStyle;
		}

		internal void a(int index)
		{
			this.SelectedIndex = index < this.Items.Count ? index : -1;
		}

		internal void a(object item)
		{
			this.SelectedItem = item;
		}

		/// <summary>Sets whether the list may be typed into (false) or only chosen from (true).</summary>
		internal void a(bool listOnly)
		{
			this.DropDownStyle = listOnly ? ComboBoxStyle.DropDownList : ComboBoxStyle.DropDown;
		}

		internal void a(object[] items)
		{
			this.Items.Clear();
			if (items != null)
				this.Items.AddRange(items);
		}

		internal void a(EventHandler handler)
		{
			this.SelectedIndexChanged += handler;
		}

		internal void b(EventHandler handler)
		{
			this.SelectedIndexChanged -= handler;
		}

		internal int c()
		{
			return this.SelectedIndex;
		}

		internal object d()
		{
			return this.SelectedItem;
		}
	}
}
