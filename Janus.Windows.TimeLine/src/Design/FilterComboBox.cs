using System;
using System.Windows.Forms;

namespace Janus.Windows.TimeLine.Design
{
	/// <summary>
	/// The small list combo of the filter rows (FilterRow): its items, selection and change handler are
	/// set through its Set and Add members, the selected index and item read through GetSelectedIndex
	/// and GetSelectedItem; GetButtonStyle gives the style of its drop-down button.
	/// </summary>
	[System.ComponentModel.ToolboxItem(false)]
	internal class FilterComboBox : ComboBox
	{
		private ScrollBarStyle buttonStyle = new ScrollBarStyle();

		internal FilterComboBox()
		{
			this.DropDownStyle = ComboBoxStyle.DropDownList;
		}

		internal ScrollBarStyle GetButtonStyle()
		{
			return buttonStyle;
		}

		internal void SetSelectedIndex(int index)
		{
			this.SelectedIndex = index < this.Items.Count ? index : -1;
		}

		internal void SetSelectedItem(object item)
		{
			this.SelectedItem = item;
		}

		/// <summary>Sets whether the list may be typed into (false) or only chosen from (true).</summary>
		internal void SetListOnly(bool listOnly)
		{
			this.DropDownStyle = listOnly ? ComboBoxStyle.DropDownList : ComboBoxStyle.DropDown;
		}

		internal void SetItems(object[] items)
		{
			this.Items.Clear();
			if (items != null)
				this.Items.AddRange(items);
		}

		internal void AddSelectedIndexChanged(EventHandler handler)
		{
			this.SelectedIndexChanged += handler;
		}

		internal void RemoveSelectedIndexChanged(EventHandler handler)
		{
			this.SelectedIndexChanged -= handler;
		}

		internal int GetSelectedIndex()
		{
			return this.SelectedIndex;
		}

		internal object GetSelectedItem()
		{
			return this.SelectedItem;
		}
	}
}
