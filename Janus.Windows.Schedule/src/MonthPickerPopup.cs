/*
 * Runs the month picker as a top-level popup. Drop makes it seven header rows plus two pixels
 * tall, lifts it by three rows and one pixel, starts the display three months before the given
 * month and takes capture. UnDrop undoes this and passes the selected value to any selection
 * callback.
 */
using System;
using System.Drawing;

using System.Windows.Forms;

namespace Janus.Windows.Schedule
{
	internal class MonthPickerPopup : MonthPicker
	{
		private IntPtr lp_hWndOld	= IntPtr.Zero;

		internal MonthPickerPopup() : base()
		{}

		protected override CreateParams CreateParams
		{
			get
			{
				CreateParams cp	= base.CreateParams;
				cp.ExStyle		|= 0x00000080;
				return cp;
			}
		}

		internal override void Drop(Point pt, Size szHeader, DateTime month)
		{
			_isDropped				= true;
			_rowHeight = szHeader.Height;
			pt.Y = pt.Y - _rowHeight * 3 - 1;
			szHeader.Height = szHeader.Height * 7 + 2;
			base.Size			= szHeader;
		
			_displayMonth					= month.AddMonths(-3);

			lp_hWndOld			= NativeMethods.SetParent(Handle, IntPtr.Zero);
			NativeMethods.SetWindowPos(Handle, new IntPtr(-1), 0, 0, 0, 0, 0x43);
			base.Location		= pt;		
			Utilities.SetCapture(this, true);
		}

		internal override void UnDrop(bool cancel)
		{
			Visible = false;
			NativeMethods.SetParent(Handle, lp_hWndOld);
			_timer.Enabled			= false;
			Utilities.SetCapture(this, false);
			_isDropped					= false;
			if (_selectionCallback != null)
				_selectionCallback(_SelectedValue);
		}

		/// <summary>
		/// Left empty, so the base reaction to visibility changes never runs for the popup.
		/// </summary>
		protected override void OnVisibleChanged(EventArgs e)
		{
		}
	}
}
