using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.CalendarCombo
{
	/// <summary>
	/// The borderless topmost window a dropped calendar or month list is shown in. Showing it
	/// leaves the focus where it was, and it closes only when told to.
	/// </summary>
	internal class PopupHost : ToolStripDropDown
	{
		internal PopupHost()
		{
			AutoClose = false;
			AutoSize = false;
			DropShadowEnabled = false;
			Padding = Padding.Empty;
		}

		/// <summary>Shows control in the window at bounds (screen coordinates).</summary>
		internal void Show(Control control, Rectangle bounds)
		{
			Items.Clear();
			ToolStripControlHost item = new ToolStripControlHost(control);
			// A host item left behind must not dispose the control from the finalizer thread.
			System.GC.SuppressFinalize(item);
			item.AutoSize = false;
			item.Margin = Padding.Empty;
			item.Padding = Padding.Empty;
			item.Size = bounds.Size;
			Items.Add(item);
			Size = bounds.Size;
			Show(bounds.Location);
		}
	}
}
