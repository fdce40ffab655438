using System;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.CalendarCombo
{
	/// <summary>
	/// The rest of the CalendarCombo that its files call and do not hold: the layout of its
	/// buttons, text box and date elements, and the None button's clearing of the date.
	/// </summary>
	public partial class CalendarCombo
	{
		/// <summary>
		/// Places the check box at the left, the drop-down button at the right with the up-down
		/// buttons before it, and the text between them: the text box in free mode, one rectangle
		/// per date element (measured on the current value) in masked mode. With AutoSize the
		/// height follows the font.
		/// </summary>
		private void LayoutElements(Graphics graphics)
		{
			UpdateBorderWidth();
			if (autoSize)
			{
				int height = Font.Height + 2 * borderWidth + 4;
				if (Height != height)
					Height = height;
			}
			Rectangle client = ClientRectangle;
			client.Inflate(-borderWidth, -borderWidth);
			int buttonWidth = Math.Min(SystemInformation.VerticalScrollBarWidth, Math.Max(client.Width, 0));
			int left = client.Left;
			int right = client.Right;

			checkBoxButton.Bounds = showCheckBox ? new Rectangle(left, client.Top, 17, client.Height) : Rectangle.Empty;
			if (showCheckBox)
				left += 17;
			dropDownButton.Bounds = showDropDown ? new Rectangle(right - buttonWidth, client.Top, buttonWidth, client.Height) : Rectangle.Empty;
			if (showDropDown)
				right -= buttonWidth;
			if (showUpDown)
			{
				int half = client.Height / 2;
				upButton.Bounds = new Rectangle(right - buttonWidth, client.Top, buttonWidth, half);
				downButton.Bounds = new Rectangle(right - buttonWidth, client.Top + half, buttonWidth, client.Height - half);
				right -= buttonWidth;
			}
			else
			{
				upButton.Bounds = Rectangle.Empty;
				downButton.Bounds = Rectangle.Empty;
			}

			Rectangle text = new Rectangle(left + 1, client.Top, Math.Max(right - left - 1, 0), client.Height);
			if (textBox != null)
				textBox.Bounds = new Rectangle(text.Left, text.Top + (text.Height - textBox.Height) / 2, text.Width, textBox.Height);
			if (elements != null)
			{
				int x = text.Left;
				foreach (DateElement element in elements)
				{
					string value = element.GetDisplayText(currentValue, false);
					int width = (int)Math.Ceiling(graphics.MeasureString(value, Font, PointF.Empty, element.DrawFormat).Width);
					element.Bounds = new Rectangle(x, text.Top, width, text.Height);
					x += width;
				}
			}
		}

		/// <summary>
		/// The None button of the drop-down calendar: the date is cleared and NoneButtonClick
		/// raised.
		/// </summary>
		internal void RemoveDate()
		{
			IsNullDate = true;
			RaiseNoneButtonClick();
		}
	}
}
