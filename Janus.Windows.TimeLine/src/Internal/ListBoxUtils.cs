using System;
using System.Windows.Forms;

namespace Janus.Windows.TimeLine.Internal
{
	/// <summary>
	/// Text box helper of the item editor.
	/// </summary>
	internal static class ListBoxUtils
	{
		private const int EM_SETMARGINS = 0xD3;
		private const int EC_LEFTMARGIN = 0x1;
		private const int EC_RIGHTMARGIN = 0x2;

		/// <summary>
		/// Sets the text box's left and right inner margins to zero, so its text starts where the
		/// item's caption was drawn.
		/// </summary>
		internal static void SetTextBoxMargin(TextBox textBox)
		{
			NativeMethods.SendMessage(textBox.Handle, EM_SETMARGINS, (IntPtr) (EC_LEFTMARGIN | EC_RIGHTMARGIN), IntPtr.Zero);
		}
	}
}
