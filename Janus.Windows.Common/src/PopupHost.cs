using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

// The drop-down calendars and month lists of the CalendarCombo and the TimeLine show themselves in it.
[assembly: InternalsVisibleTo("Janus.Windows.CalendarCombo")]
[assembly: InternalsVisibleTo("Janus.Windows.TimeLine")]

namespace Janus.Windows.Common
{
	/// <summary>
	/// The borderless topmost window a dropped calendar or month list is shown in (native
	/// reparenting through user32 is not there under Mono). Showing it leaves the focus where it
	/// was, and it closes only when told to.
	/// </summary>
	internal class PopupHost : ToolStripDropDown
	{
		Control focused;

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
			// The control keeps the font it had: taking the window's menu font would resize it
			// after it is placed, and the host would centre it off its edges.
			Font = control.Font;
			ToolStripControlHost item = new ToolStripControlHost(control);
			// A host item left behind must not dispose the control from the finalizer thread.
			System.GC.SuppressFinalize(item);
			item.AutoSize = false;
			item.Margin = Padding.Empty;
			item.Padding = Padding.Empty;
			item.Size = bounds.Size;
			// It fills the window from its corner, whatever place its form's designer gave it.
			control.Location = Point.Empty;
			Items.Add(item);
			Size = bounds.Size;
			focused = null;
			foreach (Form form in Application.OpenForms)
				if (form.ContainsFocus)
					focused = form;
			while (focused is ContainerControl && ((ContainerControl)focused).ActiveControl != null)
				focused = ((ContainerControl)focused).ActiveControl;
			Show(bounds.Location);
		}

		/// <summary>A shown drop-down gets the keys; they go on to the control that had the focus (Escape closes the drop-down there).</summary>
		protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
		{
			if (focused == null || focused.IsDisposed)
				return base.ProcessCmdKey(ref msg, keyData);
			msg.HWnd = focused.Handle;
			return focused.PreProcessMessage(ref msg);
		}

		/// <summary>Closed, it lets go of the keys as Escape does: under Mono a shown drop-down holds them until dismissed, which Close is not.</summary>
		protected override void OnClosed(ToolStripDropDownClosedEventArgs e)
		{
			base.OnClosed(e);
			ProcessDialogKey(Keys.Escape);
		}
	}
}
